Partial Friend Class PlotFrm
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub
    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
            If Not ShapeContainer1 Is Nothing Then
                For i As Integer = ShapeContainer1.Shapes.Count - 1 To 0 Step -1
                    ShapeContainer1.Shapes(i).Dispose()
                Next i
                ShapeContainer1.Shapes.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Dim ToolNo(8) As Integer
    Dim CutterName(8) As String
    Dim Kinds(8) As Short
    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    Public WithEvents CommunicationSetting_Button As System.Windows.Forms.Button
    Public WithEvents TomboSizeAdjust_Check As System.Windows.Forms.CheckBox
    Public WithEvents TomboCopyCountY_UpDown As System.Windows.Forms.NumericUpDown
    Public WithEvents TomboCopyCountX_UpDown As System.Windows.Forms.NumericUpDown
    Public WithEvents TomboSearchPosAfter4_Option As System.Windows.Forms.RadioButton
    Public WithEvents TomboSearchPosAfter3_Option As System.Windows.Forms.RadioButton
    Public WithEvents TomboSearchPosAfter2_Option As System.Windows.Forms.RadioButton
    Public WithEvents TomboSearchPosAfter1_Option As System.Windows.Forms.RadioButton
    Public WithEvents ReverseCutDirectionX_Option As System.Windows.Forms.RadioButton
    Public WithEvents ReverseCutDirectionY_Option As System.Windows.Forms.RadioButton
    Public WithEvents TomboSearchPosAfter_Frame As System.Windows.Forms.GroupBox
    Public WithEvents TomboSearchPosFirst4_Option As System.Windows.Forms.RadioButton
    Public WithEvents TomboSearchPosFirst3_Option As System.Windows.Forms.RadioButton
    Public WithEvents TomboSearchPosFirst2_Option As System.Windows.Forms.RadioButton
    Public WithEvents TomboSearchPosFirst1_Option As System.Windows.Forms.RadioButton
    Public WithEvents TomboSearchPosFirst_Frame As System.Windows.Forms.GroupBox
    Public WithEvents TomboCopyTypeSingle_Option As System.Windows.Forms.RadioButton
    Public WithEvents TomboCopyTypeMulti_Option As System.Windows.Forms.RadioButton
    Public WithEvents TomboCopyType_Frame As System.Windows.Forms.Panel
    Public WithEvents TomboCopyCount_Label As System.Windows.Forms.Label
    Public WithEvents TomboCopyCountY_Image As System.Windows.Forms.PictureBox
    Public WithEvents TomboCopyCountX_Image As System.Windows.Forms.PictureBox
    Public WithEvents TomboSetting_Frame As System.Windows.Forms.GroupBox
    Public WithEvents DivideCut_Check As System.Windows.Forms.CheckBox
    Public WithEvents OutputFile_Check As System.Windows.Forms.CheckBox
    Public WithEvents OffsetSettingWork_Shape As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents OffsetSettingUser_Shape As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents OffsetSettingPlotter_Shape As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents ShapeZukei As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents OffsetSetting_Panel As System.Windows.Forms.Panel
    Public WithEvents OffsetSettingX_Text As System.Windows.Forms.TextBox
    Public WithEvents OffsetSettingY_Text As System.Windows.Forms.TextBox
    Public WithEvents OffsetSettingX_Label As System.Windows.Forms.Label
    Public WithEvents OffsetSettingY_Label As System.Windows.Forms.Label
    Public WithEvents OffsetSettingXUnit_Label As System.Windows.Forms.Label
    Public WithEvents OffsetSettingYUnit_Label As System.Windows.Forms.Label
    Public WithEvents OffsetSetting_Frame As System.Windows.Forms.GroupBox
    Public WithEvents Cancel_Button As System.Windows.Forms.Button
    Public WithEvents Output_Button As System.Windows.Forms.Button
    Public WithEvents CutArea_Button As System.Windows.Forms.Button
    Public WithEvents Option5 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents Option6 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents Option7 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents Option8 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents Shape1 As Project1.RectangleShapeArray
    Public WithEvents Shape2 As Project1.RectangleShapeArray
    Public WithEvents Shape3 As Project1.RectangleShapeArray
    Public WithEvents Shape4 As Project1.RectangleShapeArray
    Public WithEvents Shape5 As Project1.RectangleShapeArray
    Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
#End Region
End Class

Partial Class Setup
    Inherits System.Windows.Forms.Form
#Region "Windows 表單設計工具產生的程式碼 "

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    '表單覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    '為 Windows 表單設計工具的必要項
    Private components As System.ComponentModel.IContainer
    Public WithEvents Cancel_Button As System.Windows.Forms.Button
    Public WithEvents OK_Button As System.Windows.Forms.Button
    Public WithEvents ToolSet_Button As System.Windows.Forms.Button
    Public WithEvents OriginSelectCenter_Radio As System.Windows.Forms.RadioButton
    Public WithEvents OriginSelectPlotterOrigin_Radio As System.Windows.Forms.RadioButton
    Public WithEvents OriginSelect_Frame As System.Windows.Forms.GroupBox
    Public WithEvents UsePlotter_Combo As System.Windows.Forms.ComboBox
    Public WithEvents UsePlotter_Frame As System.Windows.Forms.GroupBox
    Public WithEvents ValidOutputAreaReSet_Button As System.Windows.Forms.Button
    Public WithEvents ValidOutputAreaY_Text As System.Windows.Forms.TextBox
    Public WithEvents ValidOutputAreaX_Text As System.Windows.Forms.TextBox
    Public WithEvents ValidOutputAreaY_Label As System.Windows.Forms.Label
    Public WithEvents ValidOutputAreaYUnit_Label As System.Windows.Forms.Label
    Public WithEvents ValidOutputAreaXUnit_Label As System.Windows.Forms.Label
    Public WithEvents ValidOutputAreaX_Label As System.Windows.Forms.Label
    Public WithEvents ValidOutputArea_Frame As System.Windows.Forms.GroupBox
    Public WithEvents PlotterSetting_TabPage As System.Windows.Forms.TabPage
    Public WithEvents DBBackup_Check As System.Windows.Forms.CheckBox
    Public WithEvents DBBackupFolder_Text As System.Windows.Forms.TextBox
    Public WithEvents DBBackupFolder_Label As System.Windows.Forms.Label
    Public WithEvents DBBackup_Frame As System.Windows.Forms.GroupBox
    Public WithEvents SamePointWidth_Text As System.Windows.Forms.TextBox
    Public WithEvents SamePointWidthMUnit_Label As System.Windows.Forms.Label
    Public WithEvents SamePointWidthMicroUnit_Label As System.Windows.Forms.Label
    Public WithEvents SettingReadDXF_Frame As System.Windows.Forms.GroupBox
    Public WithEvents Other_TabPage As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
#End Region

    Private Plotterlist(200) As String
End Class

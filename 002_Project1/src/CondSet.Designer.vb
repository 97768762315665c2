'This file contains Designer variables and some (not all) Event procedures

Option Strict Off
Option Explicit On
Partial Class CondSet
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		Conditions_DataGrid_UnitComboBox = Nothing
		Conditions_DataGrid_ToolComboBox = Nothing
		Conditions_DataGrid_BladeComboBox = Nothing
		Conditions_DataGrid_UpDownCutComboBox = Nothing
		Conditions_DataGrid_UnitComboBox_OpenFlag = True
		Conditions_DataGrid_ToolComboBox_OpenFlag = True
		Conditions_DataGrid_BladeComboBox_OpenFlag = True
		Conditions_DataGrid_UpDownCutComboBox_OpenFlag = True
		Conditions_DataGrid_grdJokenIndexList = New System.Collections.Generic.List(Of Short)()
		UnitUse_ToolNameList = New System.Collections.Generic.List(Of System.Collections.Generic.List(Of String))()
		BaseStation_Combo_ChangeFlag = True
		BaseTool_Combo_ChangeFlag = True
		CutConditionComboBox_ChangeFlag = True
		MinDiameterToolUnit_ChangeFlag = True
		MinDiameterTool_ChangeFlag = True
		MinDiameterBlade_ChangeFlag = True
		MillingHatchType_ChangeFlag = True
		nowLayerTableData = New System.Collections.Generic.List(Of debug_m.LayerTable)()
		Cond_LayerDataGridOutputConditionComboBox = Nothing
		outputConditionErr = False
		commentOutputStatus = 0
		BeforeCommentOutput = False
		BaseSetting_TabEnable = True
		DetailSetting_TabEnable = True
		Milling_TabEnable = True
		VCut_TabEnable = True
		SitaMax = New Single(21) {}
		SitaMin = New Single(21) {}
		CondSetDialogLoad = False
		testCutConditionNameModeFlag = True
		'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()
	End Sub
    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public WithEvents CutAngleForCircle_360_Option As System.Windows.Forms.RadioButton
    Public WithEvents CutAngleForCircle_390_Option As System.Windows.Forms.RadioButton
    Public WithEvents CutAngleForCircle_Frame As System.Windows.Forms.GroupBox
    Public WithEvents grdZAI As System.Windows.Forms.DataGridView
    Public WithEvents grdATU As System.Windows.Forms.DataGridView
    Public WithEvents grdPEN As System.Windows.Forms.DataGridView
    Public WithEvents grdCondSet As System.Windows.Forms.DataGridView
    Public WithEvents grdJoken As System.Windows.Forms.DataGridView
    Public WithEvents DontRewrite_Check As System.Windows.Forms.CheckBox
    Public WithEvents TestButton As System.Windows.Forms.Button
    Public WithEvents MinDiameter_Check As System.Windows.Forms.CheckBox
    Public WithEvents MinArcRadius_Text As System.Windows.Forms.TextBox
    Public WithEvents MinDiameterBlade_Combo As System.Windows.Forms.ComboBox
    Public WithEvents MinDiameterToolNum_Text As System.Windows.Forms.TextBox
    Public WithEvents MinDiameterSpeed_Text As System.Windows.Forms.TextBox
    Public WithEvents MinDiameterPress_Text As System.Windows.Forms.TextBox
    Public WithEvents MinDiameter_Text As System.Windows.Forms.TextBox
    Public WithEvents MinDiameterOutputCut_Label As System.Windows.Forms.RadioButton
    Public WithEvents MinDiameterOutputPen_Label As System.Windows.Forms.RadioButton
    Public WithEvents MinDiameterOutput_Frame As System.Windows.Forms.GroupBox
    Public WithEvents MinArcRadiusUnit_Label As System.Windows.Forms.Label
    Public WithEvents MinArcRadius_Label As System.Windows.Forms.Label
    Public WithEvents MinDiameterToolNum_Label As System.Windows.Forms.Label
    Public WithEvents MinDiameterBlade_Label As System.Windows.Forms.Label
    Public WithEvents MinDiameterSpeedUnit_Label As System.Windows.Forms.Label
    Public WithEvents MinDiameterPressUnit_Label As System.Windows.Forms.Label
    Public WithEvents MinDiameterUnit_Label As System.Windows.Forms.Label
    Public WithEvents MinDiameterSpeed_Label As System.Windows.Forms.Label
    Public WithEvents MinDiameterPress_Label As System.Windows.Forms.Label
    Public WithEvents MinDiameter_Label As System.Windows.Forms.Label
    Public WithEvents MinDiameter_Frame As System.Windows.Forms.GroupBox
    Public WithEvents EditGrid As System.Windows.Forms.DataGridView
    Public WithEvents ToolSetButton As System.Windows.Forms.Button
    Public WithEvents CancelButton As System.Windows.Forms.Button
    Public WithEvents OK_Button As System.Windows.Forms.Button
    Public WithEvents VCutPosR_Option As System.Windows.Forms.RadioButton
    Public WithEvents VCutPosL_Option As System.Windows.Forms.RadioButton
#End Region
End Class

' Holds the per-instance state of a partial Windows Forms dialog class. It keeps data grid column
' references, cached combo-box editing controls with their flags, and change-tracking flags. It
' also keeps tab index constants with matching enable flags, pressure, speed and Z-down limits,
' and one flag per text box for select-all-on-click behaviour. Every field is Private, so only
' code inside CondSet can reach it, and every partial declaration of the class shares this one set
' per form instance. Option Strict Off lets this class use implicit narrowing conversions and late
' binding.
Option Strict Off
Option Explicit On

Imports PlotModule

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class CondSet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' WithEvents lets handlers attach to these columns through Handles clauses. Assigning a
    ''' different column object to one of these fields moves those handlers onto the new object.
    ''' </summary>
    Friend WithEvents grdCondSet_FlutePressure_Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCondSet_FluteZpos_Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCondSet_FluteDeg_Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCondSet_mDrill_Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCondSet_mHatching_Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCondSet_mHatchSpace_Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCondSet_mHatchType_Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCondSet_mHatchRemain_Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdCondSet_FluteSpeed_Column As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' A DataGridView supplies a DataGridViewComboBoxEditingControl while a combo cell is in edit
    ''' mode. These fields are not declared WithEvents, so any handler on them must be wired with
    ''' AddHandler.
    ''' </summary>
    Private Conditions_DataGrid_UnitComboBox As DataGridViewComboBoxEditingControl
    Private Conditions_DataGrid_ToolComboBox As DataGridViewComboBoxEditingControl
    Private Conditions_DataGrid_BladeComboBox As DataGridViewComboBoxEditingControl
    Private Conditions_DataGrid_UpDownCutComboBox As DataGridViewComboBoxEditingControl
    ''' <summary>
    ''' Each open flag pairs with the editing control field of the same prefix above. Like every
    ''' Boolean field here, it starts as False.
    ''' </summary>
    Private Conditions_DataGrid_UnitComboBox_OpenFlag As Boolean
    Private Conditions_DataGrid_ToolComboBox_OpenFlag As Boolean
    Private Conditions_DataGrid_BladeComboBox_OpenFlag As Boolean
    Private Conditions_DataGrid_UpDownCutComboBox_OpenFlag As Boolean

    ''' <summary>
    ''' This list is Nothing until it is created with New. Calling Add or Count before then throws
    ''' NullReferenceException.
    ''' </summary>
    Private Conditions_DataGrid_grdJokenIndexList As List(Of Short)
    ''' <summary>
    ''' Each inner List(Of String) is a separate object. Creating the outer list does not create any
    ''' inner ones.
    ''' </summary>
    Private UnitUse_ToolNameList As List(Of List(Of String))

    ''' <summary>
    ''' These change flags all start False when the form instance is created.
    ''' </summary>
    Private BaseStation_Combo_ChangeFlag As Boolean
    Private BaseTool_Combo_ChangeFlag As Boolean
    Private CutConditionComboBox_ChangeFlag As Boolean
    Private MinDiameterToolUnit_ChangeFlag As Boolean
    Private MinDiameterTool_ChangeFlag As Boolean
    Private MinDiameterBlade_ChangeFlag As Boolean
    Private MillingHatchType_ChangeFlag As Boolean


    Private nowLayerTableData As List(Of debug_m.LayerTable)
    Private Cond_LayerDataGridOutputConditionComboBox As DataGridViewComboBoxEditingControl
    Private outputConditionErr As Boolean

    Private commentOutputStatus As Short
    Private BeforeCommentOutput As Boolean

#Region "TAB_PAGE_INDEX"
    ''' <summary>
    ''' A class-level Const without an access modifier is Private. These four values run from 0 to
    ''' 3, one per tab, and each one has a matching enable flag below.
    ''' </summary>
    Const BaseSetting_TABID As Short = 0
    Const DetailSetting_TABID As Short = 1
    Const Milling_TABID As Short = 2
    Const VCut_TABID As Short = 3
#End Region

    Private BaseSetting_TabEnable As Boolean
    Private DetailSetting_TabEnable As Boolean
    Private Milling_TabEnable As Boolean
    Private VCut_TabEnable As Boolean
    ''' <summary>
    ''' The selected IDs are Integer while the ID arrays below are Short. Copying an element into
    ''' these fields widens safely. Under Option Strict Off, copying back narrows implicitly, so a
    ''' value such as 40000 compiles but throws OverflowException, because Short covers only -32768
    ''' to 32767.
    ''' </summary>
    Private lSelZaiID As Integer
    Private lSelAtuID As Integer
    Private lCutterID As Integer
    Private lCondNo As Integer
    ''' <summary>
    ''' These arrays have no bounds, so they hold Nothing until ReDim or an assignment sizes them.
    ''' </summary>
    Private iZaiID() As Short
    Private iAtuID() As Short
    Private iCutterID() As Short

    Private dimFlag As Boolean     'DIMensionデータ表示有無フラグ
    Private tempString As String
    Private ZaiText As String
    Private AtuText As String
    Private NewJokenTable As Boolean
    Private fActiveFirst As Boolean

    Private CheckProcess As Boolean
    Private DispProcess As Boolean
    Private SetProcess As Boolean

    'jokenテーブルデータグリッドビューの行
    Private SelectedRow As Short
    'jokenテーブルデータグリッドビューの列
    Private SelectedCol As Short

    Private GridFocusFlag As Boolean

    Private MaxJokenRows As Short
    Private fCutDownSet As Boolean
    Private fDispForm As Boolean

    Private fZPositionSet As Boolean
    ''' <summary>
    ''' The pressure, pen-pressure, Z-down and tool limits are Short, but the speed limits are
    ''' Single. A Single speed assigned to a Short limit is rounded to the nearest integer under
    ''' banker's rounding, so 2.5 becomes 2.
    ''' </summary>
    Private SetMaxPress As Short
    Private SetMinPress As Short
    Private SetMaxPenPress As Short
    Private SetMinPenPress As Short
    Private SetMaxSpeed As Single
    Private SetMinSpeed As Single
    Private SetMaxTool As Short
    Private fAtuComboRecall As Boolean
    Private BackAtuID As Integer
    Private Col4FocusFlag As Boolean
    Private FirstKeyIn As Boolean
    Private FgrdDblClick As Boolean
    Private fGridCutterErr As Boolean
    ''' <summary>
    ''' This min/max pair is declared in the reverse order of the pairs above, but the two fields
    ''' are independent and unaffected by declaration order.
    ''' </summary>
    Private SetMinHenshinPress As Short
    Private SetMaxHenshinPress As Short

    Private fCopyCondProcess As Boolean
    Private SetMaxZDown As Short
    Private SetMinZDown As Short
#Region "クリックして全選択処理表示フラグ"
    ''' <summary>
    ''' Each flag belongs to the one text box its suffix names. All of them start False.
    ''' </summary>
    Private bClickAllSelectFlag_AllPenPressText As Boolean
    Private bClickAllSelectFlag_AllPenSpeedText As Boolean
    Private bClickAllSelectFlag_MinArcText As Boolean
    Private bClickAllSelectFlag_MinRPressText As Boolean
    Private bClickAllSelectFlag_MinDiameterZPos_Text As Boolean
    Private bClickAllSelectFlag_MinRSpeedText As Boolean
    Private bClickAllSelectFlag_MinDiameterZSpeed_Text As Boolean
    Private bClickAllSelectFlag_MinRText As Boolean
    Private bClickAllSelectFlag_ToolNoText As Boolean
    Private bClickAllSelectFlag_StartPenPressCorrectText As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text1 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text2 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text3 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text4 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text5 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text6 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead1Text7 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text1 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text2 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text3 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text4 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text5 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text6 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead2Text7 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text1 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text2 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text3 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text4 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text5 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text6 As Boolean
    Private bClickAllSelectFlag_CircleThetaCorrectSitaHead3Text7 As Boolean
    Private bClickAllSelectFlag_CircleCutCountDiameterText As Boolean
    Private bClickAllSelectFlag_CircleCutCountPlusCutTimesText As Boolean
    Private bClickAllSelectFlag_MillingJointNumText As Boolean
    Private bClickAllSelectFlag_MillingJointLText As Boolean
    Private bClickAllSelectFlag_MillingJointHText As Boolean
    Private bClickAllSelectFlag_MillingFinishOffsetText As Boolean
    Private bClickAllSelectFlag_MillingHatchSpaceText As Boolean
    Private bClickAllSelectFlag_WorkThicknessText As Boolean
    Private bClickAllSelectFlag_VCutZdownPosText As Boolean
    Private bClickAllSelectFlag_VCutFoldWText As Boolean
    Private bClickAllSelectFlag_VCutZUncutSingleText As Boolean
    Private bClickAllSelectFlag_VCutZUncutDoubleText As Boolean
    Private bClickAllSelectFlag_VCutFoldWSingleText As Boolean
    Private bClickAllSelectFlag_VCutThetaText As Boolean
    Private bClickAllSelectFlag_ArcCutSpeedText As Boolean
#End Region
    Private bDragged As Boolean     ' ドラッグされたか否か保持する変数


    ''' <summary>
    ''' These Single arrays are unsized until ReDim or an assignment gives them elements. Indexing
    ''' them before that throws NullReferenceException.
    ''' </summary>
    Private SitaMax() As Single
    Private SitaMin() As Single

    Private CondSet_DetealSettingActive As STR_CUTCONDITION_DetealSettingActive

#Region "条件設定構造体"
    Private NowCondSetParam As strCondSetParam
#End Region

    ''' <summary>
    ''' This flag starts False with each new form instance and keeps whatever value it is given for
    ''' the rest of that instance's life.
    ''' </summary>
    Private CondSetDialogLoad As Boolean
    Private testCutConditionNameModeFlag As Boolean

End Class

Partial Class CondSet
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
		Me.CutAngleForCircle_Frame = New System.Windows.Forms.GroupBox()
		Me.CutAngleForCircle_360_Option = New System.Windows.Forms.RadioButton()
		Me.CutAngleForCircle_390_Option = New System.Windows.Forms.RadioButton()
		Me.Tab_CutSetting = New System.Windows.Forms.TabControl()
		Me.TabPage_BaseSetting = New System.Windows.Forms.TabPage()
		Me.BaseTool_Combo = New System.Windows.Forms.ComboBox()
		Me.BaseStation_Combo = New System.Windows.Forms.ComboBox()
		Me.Cond_Down_Button = New System.Windows.Forms.Button()
		Me.Cond_Up_Button = New System.Windows.Forms.Button()
		Me.Cond_Add_Button = New System.Windows.Forms.Button()
		Me.BaseTool_Label = New System.Windows.Forms.Label()
		Me.BaseStation_Label = New System.Windows.Forms.Label()
		Me.Cond_Del_Button = New System.Windows.Forms.Button()
		Me.MachineInfo_Button = New System.Windows.Forms.Button()
		Me.WorkThicknessUnit_Label = New System.Windows.Forms.Label()
		Me.grdCutConditionName = New System.Windows.Forms.DataGridView()
		Me.grdCutConditionName_CutConditionID_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCutConditionName_CutConditionName_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Conditions_DataGrid = New System.Windows.Forms.DataGridView()
		Me.OutputNum_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Unit_Column = New System.Windows.Forms.DataGridViewComboBoxColumn()
		Me.Tool_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Blade_Column = New System.Windows.Forms.DataGridViewComboBoxColumn()
		Me.Press_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.ZPos_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Speed_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.CuttingCount_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.UpDownCut_Column = New System.Windows.Forms.DataGridViewComboBoxColumn()
		Me.Rpm_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.ZSpeed_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.VUncut_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.VOffset_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdZAI = New System.Windows.Forms.DataGridView()
		Me.grdZAI_MATID_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdZAI_MATNAME_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.WorkThickness_Text = New System.Windows.Forms.TextBox()
		Me.EditGrid = New System.Windows.Forms.DataGridView()
		Me.EditGridColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.EditGridColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.EditGridColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.EditGridColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.EditGridColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.EditGridColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.EditGridColumn7 = New System.Windows.Forms.DataGridViewComboBoxColumn()
		Me.EditGridColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.EditGridColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdATU = New System.Windows.Forms.DataGridView()
		Me.grdATU_THICKNESSID_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdATU_THICKNESS_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.WorkThickness_Label = New System.Windows.Forms.Label()
		Me.grdPEN = New System.Windows.Forms.DataGridView()
		Me.grdPEN_PENNO_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdPEN_PENNAME_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdPEN_PENTYPE_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdPEN_OFFSET_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdPEN_WIDTH_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdPEN_HEIGHT_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdPEN_DIAMETER_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdPEN_VCUTMINLENGTH_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdJoken = New System.Windows.Forms.DataGridView()
		Me.grdJoken_CONDNO_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdJoken_UNIT_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdJoken_TOOLNO_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdJoken_CUTTERNO_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdJoken_CUTPRESS_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdJoken_CUTDOWN_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdJoken_CUTSPEED_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdJoken_CUTCOUNT_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdJoken_CUTDIR_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdJoken_RPM_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdJoken_ZSPEED_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdJoken_VUNCUT_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdJoken_VOFFSET_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet = New System.Windows.Forms.DataGridView()
		Me.grdCondSet_CONDNO_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_mWorkTHICKNESS_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_CircleOverCut_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_SITAFLAG_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_STARTPRESS_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_MinDiameter_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_MINMUMR_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_MINARC_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_MINUnit_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_MINTOOL_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_MINRCUTTERID_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_MINPRESS_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_MINRZPOS_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_MINRSPEED_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_MINRZSPEED_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_DEGSet_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit1DEG1_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit1DEG2_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit1DEG3_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit1DEG4_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit1DEG5_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit1DEG6_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit1DEG7_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit2DEG1_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit2DEG2_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit2DEG3_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit2DEG4_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit2DEG5_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit2DEG6_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit2DEG7_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit3DEG1_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit3DEG2_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit3DEG3_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit3DEG4_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit3DEG5_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit3DEG6_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_Unit3DEG7_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_CircleCutCount_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_CircleCutCountDiameter_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_CircleCutCountPlusCutTimes_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_mUseOut_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_mAdStEnd_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_mJointSet_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_mJointNum_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_mJointL_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_mJointH_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_mJointPause_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_mFinishCut_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_mFinishOffset_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_vPos_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_vFoldW_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_vDir_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_vZUncutSingle_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_vZUncutDouble_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_vFoldWSingle_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_vTheta_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_vCutFoldSingleWay_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_vCutFoldDoubleWay_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_ArcCutSpeedFlag_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_ArcCutSpeed_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_FluteFlag_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_FlutePressure_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_FluteZpos_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_FluteDeg_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_mDrill_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_mHatching_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_mHatchSpace_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_mHatchType_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_mHatchRemain_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.grdCondSet_FluteSpeed_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.TabPage_DetailSetting = New System.Windows.Forms.TabPage()
		Me.FluteSettingFrame = New System.Windows.Forms.GroupBox()
		Me.FluteSpeedUnit_Label = New System.Windows.Forms.Label()
		Me.FluteSpeed_Text = New System.Windows.Forms.TextBox()
		Me.FluteSpeed_Label = New System.Windows.Forms.Label()
		Me.Flute_Image = New System.Windows.Forms.PictureBox()
		Me.FluteDegUnit_Label = New System.Windows.Forms.Label()
		Me.FluteZPosUnit_Label = New System.Windows.Forms.Label()
		Me.FlutePressUnit_Label = New System.Windows.Forms.Label()
		Me.FluteDeg_Text = New System.Windows.Forms.TextBox()
		Me.FluteDeg_Label = New System.Windows.Forms.Label()
		Me.Flute_Label2 = New System.Windows.Forms.Label()
		Me.FluteZPos_Text = New System.Windows.Forms.TextBox()
		Me.FlutePress_Text = New System.Windows.Forms.TextBox()
		Me.FluteZPos_Label = New System.Windows.Forms.Label()
		Me.FlutePress_Label = New System.Windows.Forms.Label()
		Me.Flute_Label1 = New System.Windows.Forms.Label()
		Me.Flute_Check = New System.Windows.Forms.CheckBox()
		Me.ArcCutSpeed_Flame = New System.Windows.Forms.GroupBox()
		Me.ArcCutSpeed_Label = New System.Windows.Forms.Label()
		Me.ArcCutSpeed_Text = New System.Windows.Forms.TextBox()
		Me.ArcCutSpeed_Check = New System.Windows.Forms.CheckBox()
		Me.StartPenPressCorrect_Frame = New System.Windows.Forms.GroupBox()
		Me.StartPenPressCorrect_Check = New System.Windows.Forms.CheckBox()
		Me.StartPenPressCorrect_Text = New System.Windows.Forms.TextBox()
		Me.StartPenPressCorrect_Label = New System.Windows.Forms.Label()
		Me.StartPenPressCorrectUnit_Label = New System.Windows.Forms.Label()
		Me.DontRewrite_Check = New System.Windows.Forms.CheckBox()
		Me.MinDiameter_Frame = New System.Windows.Forms.GroupBox()
		Me.MinDiameterOutputCondition_Frame = New System.Windows.Forms.GroupBox()
		Me.MinDiameterZSpeed_Text = New System.Windows.Forms.TextBox()
		Me.MinDiameterZSpeedUnit_Label = New System.Windows.Forms.Label()
		Me.MinDiameterBlade_Combo = New System.Windows.Forms.ComboBox()
		Me.MinDiameterSpeed_Text = New System.Windows.Forms.TextBox()
		Me.MinDiameterZSpeed_Label = New System.Windows.Forms.Label()
		Me.MinDiameterPress_Text = New System.Windows.Forms.TextBox()
		Me.MinDiameterZPos_Text = New System.Windows.Forms.TextBox()
		Me.MinDiameterZPosUnit_Label = New System.Windows.Forms.Label()
		Me.MinDiameterZPos_Label = New System.Windows.Forms.Label()
		Me.MinDiameterPressUnit_Label = New System.Windows.Forms.Label()
		Me.MinDiameterSpeedUnit_Label = New System.Windows.Forms.Label()
		Me.MinDiameterBlade_Label = New System.Windows.Forms.Label()
		Me.MinDiameterPress_Label = New System.Windows.Forms.Label()
		Me.MinDiameterSpeed_Label = New System.Windows.Forms.Label()
		Me.MinDiameterTool_ComboBox = New System.Windows.Forms.ComboBox()
		Me.MinDiameterTool_Label = New System.Windows.Forms.Label()
		Me.MinDiameterToolUnit_ComboBox = New System.Windows.Forms.ComboBox()
		Me.MinDiameterToolUnit_Label = New System.Windows.Forms.Label()
		Me.MinArcRadius_Text = New System.Windows.Forms.TextBox()
		Me.MinDiameterToolNum_Text = New System.Windows.Forms.TextBox()
		Me.MinDiameter_Check = New System.Windows.Forms.CheckBox()
		Me.MinDiameter_Text = New System.Windows.Forms.TextBox()
		Me.MinArcRadiusUnit_Label = New System.Windows.Forms.Label()
		Me.MinArcRadius_Label = New System.Windows.Forms.Label()
		Me.MinDiameterToolNum_Label = New System.Windows.Forms.Label()
		Me.MinDiameterUnit_Label = New System.Windows.Forms.Label()
		Me.MinDiameterOutput_Frame = New System.Windows.Forms.GroupBox()
		Me.MinDiameterOutputCut_Label = New System.Windows.Forms.RadioButton()
		Me.MinDiameterOutputPen_Label = New System.Windows.Forms.RadioButton()
		Me.MinDiameter_Label = New System.Windows.Forms.Label()
		Me.CircleThetaCorrectFrame = New System.Windows.Forms.GroupBox()
		Me.CircleThetaCorrectSitaHead3Text7 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectSitaHead3Text6 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectSitaHead3Text5 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectSitaHead3Text4 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectSitaHead3Text3 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectSitaHead3Text2 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectSitaHead3Text1 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectHead3Label = New System.Windows.Forms.Label()
		Me.CircleThetaCorrect_Check = New System.Windows.Forms.CheckBox()
		Me.CircleThetaCorrectSitaHead2Text7 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectSitaHead2Text6 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectSitaHead2Text5 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectSitaHead2Text4 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectSitaHead2Text3 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectSitaHead2Text2 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectSitaHead2Text1 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectSitaHead1Text7 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectSitaHead1Text6 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectSitaHead1Text5 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectSitaHead1Text4 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectSitaHead1Text3 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectSitaHead1Text2 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectSitaHead1Text1 = New System.Windows.Forms.TextBox()
		Me.CircleThetaCorrectHead2Label = New System.Windows.Forms.Label()
		Me.CircleThetaCorrectHead1Label = New System.Windows.Forms.Label()
		Me.CircleThetaCorrectSita7Label = New System.Windows.Forms.Label()
		Me.CircleThetaCorrectSita6Label = New System.Windows.Forms.Label()
		Me.CircleThetaCorrectSita5Label = New System.Windows.Forms.Label()
		Me.CircleThetaCorrectSita4Label = New System.Windows.Forms.Label()
		Me.CircleThetaCorrectSita3Label = New System.Windows.Forms.Label()
		Me.CircleThetaCorrectSita2Label = New System.Windows.Forms.Label()
		Me.CircleThetaCorrectSita1Label = New System.Windows.Forms.Label()
		Me.CircleCutCount_Frame = New System.Windows.Forms.GroupBox()
		Me.CircleCutCount_Check = New System.Windows.Forms.CheckBox()
		Me.CircleCutCountPlusCutTimes_Text = New System.Windows.Forms.TextBox()
		Me.CircleCutCountDiameter_Text = New System.Windows.Forms.TextBox()
		Me.CircleCutCountDiameterUnit_Label = New System.Windows.Forms.Label()
		Me.CircleCutCountPlusCutTimesUnit_Label = New System.Windows.Forms.Label()
		Me.CircleCutCountPlusCutTimes_Label = New System.Windows.Forms.Label()
		Me.CircleCutCountDiameter_Label = New System.Windows.Forms.Label()
		Me.TabPage_Milling = New System.Windows.Forms.TabPage()
		Me.GroupBox2 = New System.Windows.Forms.GroupBox()
		Me.MillingContour_PictureBox = New System.Windows.Forms.PictureBox()
		Me.MillingHatchRemain_Check = New System.Windows.Forms.CheckBox()
		Me.MillingHatchType_ComboBox = New System.Windows.Forms.ComboBox()
		Me.MillingHatchType_Label = New System.Windows.Forms.Label()
		Me.MillingHatchSpace_Label = New System.Windows.Forms.Label()
		Me.MillingHatchSpace_Text = New System.Windows.Forms.TextBox()
		Me.MillingHatchSpaceUnit_Label = New System.Windows.Forms.Label()
		Me.MillingHatching_PictureBox = New System.Windows.Forms.PictureBox()
		Me.MillingHatching_Check = New System.Windows.Forms.CheckBox()
		Me.MillingDrill_Frame = New System.Windows.Forms.GroupBox()
		Me.MillingDrill_PictureBox = New System.Windows.Forms.PictureBox()
		Me.MillingDrill_Check = New System.Windows.Forms.CheckBox()
		Me.GroupBox1 = New System.Windows.Forms.GroupBox()
		Me.MillingFinishOffset_Text = New System.Windows.Forms.TextBox()
		Me.MillingFinishOffsetUnit_Label = New System.Windows.Forms.Label()
		Me.MillingFinishOffset_Label = New System.Windows.Forms.Label()
		Me.MillingFinish2_PictureBox = New System.Windows.Forms.PictureBox()
		Me.MillingFinishNote2_Label = New System.Windows.Forms.Label()
		Me.MillingFinish1_PictureBox = New System.Windows.Forms.PictureBox()
		Me.MillingFinishNote1_Label = New System.Windows.Forms.Label()
		Me.MillingFinishCut_Check = New System.Windows.Forms.CheckBox()
		Me.MillingJointSet_Frame = New System.Windows.Forms.GroupBox()
		Me.MillingJointSetJointArea_Label = New System.Windows.Forms.Label()
		Me.MillingJointSetJointArea_PictureBox = New System.Windows.Forms.PictureBox()
		Me.MillingJointSet_PictureBox = New System.Windows.Forms.PictureBox()
		Me.MillingJointSetNote_Label = New System.Windows.Forms.Label()
		Me.MillingJointPause_Check = New System.Windows.Forms.CheckBox()
		Me.MillingJointHeight_Text = New System.Windows.Forms.TextBox()
		Me.MillingJointSet_Check = New System.Windows.Forms.CheckBox()
		Me.MillingJointHeightUnit_Label = New System.Windows.Forms.Label()
		Me.MillingJointNum_Label = New System.Windows.Forms.Label()
		Me.MillingJointHeight_Label = New System.Windows.Forms.Label()
		Me.MillingJointNumUnit_Label = New System.Windows.Forms.Label()
		Me.MillingJointLong_Text = New System.Windows.Forms.TextBox()
		Me.MillingJointNum_Text = New System.Windows.Forms.TextBox()
		Me.MillingJointLongUnit_Label = New System.Windows.Forms.Label()
		Me.MillingJointLong_Label = New System.Windows.Forms.Label()
		Me.MillingAdStEnd_Frame = New System.Windows.Forms.GroupBox()
		Me.MillingAdStEnd_PictureBox = New System.Windows.Forms.PictureBox()
		Me.MillingAdStEnd_Check = New System.Windows.Forms.CheckBox()
		Me.MillingUseOut_Frame = New System.Windows.Forms.GroupBox()
		Me.MillingUseOutNoteON_PictureBox = New System.Windows.Forms.PictureBox()
		Me.MillingUseOutNoteON_Label = New System.Windows.Forms.Label()
		Me.MillingUseOutNoteOFF_PictureBox = New System.Windows.Forms.PictureBox()
		Me.MillingUseOutNoteOFF_Label = New System.Windows.Forms.Label()
		Me.MillingUseOutNote_Label = New System.Windows.Forms.Label()
		Me.MillingUseOut_Check = New System.Windows.Forms.CheckBox()
		Me.TabPage_VCut = New System.Windows.Forms.TabPage()
		Me.VCutThetaSetting_Frame = New System.Windows.Forms.GroupBox()
		Me.VCutThetaSetting_PictureBox = New System.Windows.Forms.PictureBox()
		Me.VCutTheta_Text = New System.Windows.Forms.TextBox()
		Me.VCutTheta_Label = New System.Windows.Forms.Label()
		Me.VCutThetaUnit_Label = New System.Windows.Forms.Label()
		Me.VCutPos_Frame = New System.Windows.Forms.GroupBox()
		Me.VCutPosNote_Label = New System.Windows.Forms.Label()
		Me.VCutPos_PictureBox = New System.Windows.Forms.PictureBox()
		Me.VCutPos_Label = New System.Windows.Forms.Label()
		Me.VCutPosL_Option = New System.Windows.Forms.RadioButton()
		Me.VCutPosR_Option = New System.Windows.Forms.RadioButton()
		Me.VCutDoubleCutSetting_Frame = New System.Windows.Forms.GroupBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.VCutDoubleSetting_Minus_PictureBox = New System.Windows.Forms.PictureBox()
		Me.VCutFoldDouble_Auto_Radio = New System.Windows.Forms.RadioButton()
		Me.VCutFoldDouble_Manual_Radio = New System.Windows.Forms.RadioButton()
		Me.VCutDoubleCutSettingB_Label = New System.Windows.Forms.Label()
		Me.VCutDoubleCutSettingA_Label = New System.Windows.Forms.Label()
		Me.VCutDoubleSetting_Plus_PictureBox = New System.Windows.Forms.PictureBox()
		Me.VCutFoldW_Text = New System.Windows.Forms.TextBox()
		Me.VCutFoldW_Label = New System.Windows.Forms.Label()
		Me.VCutFoldWUnit_Label = New System.Windows.Forms.Label()
		Me.VCutZUncutDouble_Text = New System.Windows.Forms.TextBox()
		Me.VCutZUncutDouble_Label = New System.Windows.Forms.Label()
		Me.VCutZUncutDoubleUnit_Label = New System.Windows.Forms.Label()
		Me.VCutTriple_Frame = New System.Windows.Forms.GroupBox()
		Me.VCutTripleCheck = New System.Windows.Forms.CheckBox()
		Me.VCutTripleNote_Label = New System.Windows.Forms.Label()
		Me.VCutTriple_PictureBox = New System.Windows.Forms.PictureBox()
		Me.VCutSingleCutSetting_Frame = New System.Windows.Forms.GroupBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.VCutSingleSetting_Minus_PictureBox = New System.Windows.Forms.PictureBox()
		Me.VCutFoldSingle_Auto_Radio = New System.Windows.Forms.RadioButton()
		Me.VCutFoldSingle_Manual_Radio = New System.Windows.Forms.RadioButton()
		Me.VCutSingleCutSettingB_Label = New System.Windows.Forms.Label()
		Me.VCutSingleCutSettingA_Label = New System.Windows.Forms.Label()
		Me.VCutFoldWSingle_Text = New System.Windows.Forms.TextBox()
		Me.VCutSingleSetting_Plus_PictureBox = New System.Windows.Forms.PictureBox()
		Me.VCutFoldWSingle_Label = New System.Windows.Forms.Label()
		Me.VCutZUncutSingleUnit_Label = New System.Windows.Forms.Label()
		Me.VCutZUncutSingle_Label = New System.Windows.Forms.Label()
		Me.VCutZUncutSingle_Text = New System.Windows.Forms.TextBox()
		Me.VCutFoldWSingleUnit_Label = New System.Windows.Forms.Label()
		Me.TestButton = New System.Windows.Forms.Button()
		Me.WorkThicknessText1 = New System.Windows.Forms.TextBox()
		Me.WorkThicknessLabel1 = New System.Windows.Forms.Label()
		Me.ToolSetButton = New System.Windows.Forms.Button()
		Me.CancelButton = New System.Windows.Forms.Button()
		Me.OK_Button = New System.Windows.Forms.Button()
		Me.CopyCutCondition_Button = New System.Windows.Forms.Button()
		Me.CutConditionNameCombo_Label = New System.Windows.Forms.Label()
		Me.CutConditionComboBox = New System.Windows.Forms.ComboBox()
		Me.ATUCombo = New System.Windows.Forms.ComboBox()
		Me.ZAICombo = New System.Windows.Forms.ComboBox()
		Me.Output_Frame = New System.Windows.Forms.GroupBox()
		Me.AddCutCondition_Button = New System.Windows.Forms.Button()
		Me.Cond_LayerDataGrid = New System.Windows.Forms.DataGridView()
		Me.Cond_OutputOrderColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Cond_ShowIconColumn = New System.Windows.Forms.DataGridViewImageColumn()
		Me.Cond_OutputIconColumn = New System.Windows.Forms.DataGridViewImageColumn()
		Me.Cond_ColorColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Cond_LayerNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Cond_OutputConditionColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
		Me.CutConditionLayerSet_Label = New System.Windows.Forms.Label()
		Me.Tab_CutSetting.SuspendLayout()
		Me.TabPage_BaseSetting.SuspendLayout()
		CType(Me.grdCutConditionName, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Conditions_DataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grdZAI, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.EditGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grdATU, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grdPEN, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grdJoken, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.grdCondSet, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TabPage_DetailSetting.SuspendLayout()
		Me.FluteSettingFrame.SuspendLayout()
		CType(Me.Flute_Image, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ArcCutSpeed_Flame.SuspendLayout()
		Me.StartPenPressCorrect_Frame.SuspendLayout()
		Me.MinDiameter_Frame.SuspendLayout()
		Me.MinDiameterOutputCondition_Frame.SuspendLayout()
		Me.MinDiameterOutput_Frame.SuspendLayout()
		Me.CircleThetaCorrectFrame.SuspendLayout()
		Me.CircleCutCount_Frame.SuspendLayout()
		Me.TabPage_Milling.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		CType(Me.MillingContour_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.MillingHatching_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.MillingDrill_Frame.SuspendLayout()
		CType(Me.MillingDrill_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.GroupBox1.SuspendLayout()
		CType(Me.MillingFinish2_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.MillingFinish1_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.MillingJointSet_Frame.SuspendLayout()
		CType(Me.MillingJointSetJointArea_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.MillingJointSet_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.MillingAdStEnd_Frame.SuspendLayout()
		CType(Me.MillingAdStEnd_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.MillingUseOut_Frame.SuspendLayout()
		CType(Me.MillingUseOutNoteON_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.MillingUseOutNoteOFF_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TabPage_VCut.SuspendLayout()
		Me.VCutThetaSetting_Frame.SuspendLayout()
		CType(Me.VCutThetaSetting_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.VCutPos_Frame.SuspendLayout()
		CType(Me.VCutPos_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.VCutDoubleCutSetting_Frame.SuspendLayout()
		CType(Me.VCutDoubleSetting_Minus_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.VCutDoubleSetting_Plus_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.VCutTriple_Frame.SuspendLayout()
		CType(Me.VCutTriple_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.VCutSingleCutSetting_Frame.SuspendLayout()
		CType(Me.VCutSingleSetting_Minus_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.VCutSingleSetting_Plus_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Output_Frame.SuspendLayout()
		CType(Me.Cond_LayerDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'CutAngleForCircle_Frame
		'
		Me.CutAngleForCircle_Frame.BackColor = System.Drawing.SystemColors.Control
		Me.CutAngleForCircle_Frame.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CutAngleForCircle_Frame.Location = New System.Drawing.Point(12, 6)
		Me.CutAngleForCircle_Frame.Name = "CutAngleForCircle_Frame"
		Me.CutAngleForCircle_Frame.Padding = New System.Windows.Forms.Padding(0)
		Me.CutAngleForCircle_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CutAngleForCircle_Frame.Size = New System.Drawing.Size(210, 57)
		Me.CutAngleForCircle_Frame.TabIndex = 1
		Me.CutAngleForCircle_Frame.TabStop = False
		Me.CutAngleForCircle_Frame.Text = "円カット角度"
		'
		'CutAngleForCircle_360_Option
		'
		Me.CutAngleForCircle_360_Option.AutoSize = True
		Me.CutAngleForCircle_360_Option.BackColor = System.Drawing.SystemColors.Control
		Me.CutAngleForCircle_360_Option.Checked = True
		Me.CutAngleForCircle_360_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.CutAngleForCircle_360_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CutAngleForCircle_360_Option.Location = New System.Drawing.Point(32, 31)
		Me.CutAngleForCircle_360_Option.Name = "CutAngleForCircle_360_Option"
		Me.CutAngleForCircle_360_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CutAngleForCircle_360_Option.Size = New System.Drawing.Size(53, 16)
		Me.CutAngleForCircle_360_Option.TabIndex = 0
		Me.CutAngleForCircle_360_Option.TabStop = True
		Me.CutAngleForCircle_360_Option.Text = "360度"
		Me.CutAngleForCircle_360_Option.UseVisualStyleBackColor = False
		'
		'CutAngleForCircle_390_Option
		'
		Me.CutAngleForCircle_390_Option.AutoSize = True
		Me.CutAngleForCircle_390_Option.BackColor = System.Drawing.SystemColors.Control
		Me.CutAngleForCircle_390_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.CutAngleForCircle_390_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CutAngleForCircle_390_Option.Location = New System.Drawing.Point(128, 31)
		Me.CutAngleForCircle_390_Option.Name = "CutAngleForCircle_390_Option"
		Me.CutAngleForCircle_390_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CutAngleForCircle_390_Option.Size = New System.Drawing.Size(53, 16)
		Me.CutAngleForCircle_390_Option.TabIndex = 1
		Me.CutAngleForCircle_390_Option.Text = "390度"
		Me.CutAngleForCircle_390_Option.UseVisualStyleBackColor = False
		'
		'Tab_CutSetting
		'
		Me.Tab_CutSetting.Controls.Add(Me.TabPage_BaseSetting)
		Me.Tab_CutSetting.Controls.Add(Me.TabPage_DetailSetting)
		Me.Tab_CutSetting.Controls.Add(Me.TabPage_Milling)
		Me.Tab_CutSetting.Controls.Add(Me.TabPage_VCut)
		Me.Tab_CutSetting.Location = New System.Drawing.Point(17, 57)
		Me.Tab_CutSetting.Name = "Tab_CutSetting"
		Me.Tab_CutSetting.SelectedIndex = 0
		Me.Tab_CutSetting.Size = New System.Drawing.Size(834, 512)
		Me.Tab_CutSetting.TabIndex = 95
		'
		'TabPage_BaseSetting
		'
		Me.TabPage_BaseSetting.Controls.Add(Me.BaseTool_Combo)
		Me.TabPage_BaseSetting.Controls.Add(Me.BaseStation_Combo)
		Me.TabPage_BaseSetting.Controls.Add(Me.Cond_Down_Button)
		Me.TabPage_BaseSetting.Controls.Add(Me.Cond_Up_Button)
		Me.TabPage_BaseSetting.Controls.Add(Me.Cond_Add_Button)
		Me.TabPage_BaseSetting.Controls.Add(Me.BaseTool_Label)
		Me.TabPage_BaseSetting.Controls.Add(Me.BaseStation_Label)
		Me.TabPage_BaseSetting.Controls.Add(Me.Cond_Del_Button)
		Me.TabPage_BaseSetting.Controls.Add(Me.MachineInfo_Button)
		Me.TabPage_BaseSetting.Controls.Add(Me.WorkThicknessUnit_Label)
		Me.TabPage_BaseSetting.Controls.Add(Me.grdCutConditionName)
		Me.TabPage_BaseSetting.Controls.Add(Me.Conditions_DataGrid)
		Me.TabPage_BaseSetting.Controls.Add(Me.grdZAI)
		Me.TabPage_BaseSetting.Controls.Add(Me.WorkThickness_Text)
		Me.TabPage_BaseSetting.Controls.Add(Me.EditGrid)
		Me.TabPage_BaseSetting.Controls.Add(Me.grdATU)
		Me.TabPage_BaseSetting.Controls.Add(Me.WorkThickness_Label)
		Me.TabPage_BaseSetting.Controls.Add(Me.grdPEN)
		Me.TabPage_BaseSetting.Controls.Add(Me.grdJoken)
		Me.TabPage_BaseSetting.Controls.Add(Me.grdCondSet)
		Me.TabPage_BaseSetting.Location = New System.Drawing.Point(4, 22)
		Me.TabPage_BaseSetting.Name = "TabPage_BaseSetting"
		Me.TabPage_BaseSetting.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage_BaseSetting.Size = New System.Drawing.Size(826, 486)
		Me.TabPage_BaseSetting.TabIndex = 0
		Me.TabPage_BaseSetting.Text = "TabPage_BaseSetting"
		Me.TabPage_BaseSetting.UseVisualStyleBackColor = True
		'
		'BaseTool_Combo
		'
		Me.BaseTool_Combo.BackColor = System.Drawing.SystemColors.Window
		Me.BaseTool_Combo.Cursor = System.Windows.Forms.Cursors.Default
		Me.BaseTool_Combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.BaseTool_Combo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.BaseTool_Combo.Location = New System.Drawing.Point(83, 52)
		Me.BaseTool_Combo.Name = "BaseTool_Combo"
		Me.BaseTool_Combo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BaseTool_Combo.Size = New System.Drawing.Size(275, 20)
		Me.BaseTool_Combo.TabIndex = 107
		'
		'BaseStation_Combo
		'
		Me.BaseStation_Combo.BackColor = System.Drawing.SystemColors.Window
		Me.BaseStation_Combo.Cursor = System.Windows.Forms.Cursors.Default
		Me.BaseStation_Combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.BaseStation_Combo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.BaseStation_Combo.Location = New System.Drawing.Point(83, 16)
		Me.BaseStation_Combo.Name = "BaseStation_Combo"
		Me.BaseStation_Combo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BaseStation_Combo.Size = New System.Drawing.Size(275, 20)
		Me.BaseStation_Combo.TabIndex = 106
		'
		'Cond_Down_Button
		'
		Me.Cond_Down_Button.Location = New System.Drawing.Point(395, 409)
		Me.Cond_Down_Button.Name = "Cond_Down_Button"
		Me.Cond_Down_Button.Size = New System.Drawing.Size(106, 40)
		Me.Cond_Down_Button.TabIndex = 105
		Me.Cond_Down_Button.Text = "Down"
		Me.Cond_Down_Button.UseVisualStyleBackColor = True
		'
		'Cond_Up_Button
		'
		Me.Cond_Up_Button.Location = New System.Drawing.Point(283, 409)
		Me.Cond_Up_Button.Name = "Cond_Up_Button"
		Me.Cond_Up_Button.Size = New System.Drawing.Size(106, 40)
		Me.Cond_Up_Button.TabIndex = 104
		Me.Cond_Up_Button.Text = "Up"
		Me.Cond_Up_Button.UseVisualStyleBackColor = True
		'
		'Cond_Add_Button
		'
		Me.Cond_Add_Button.Location = New System.Drawing.Point(6, 409)
		Me.Cond_Add_Button.Name = "Cond_Add_Button"
		Me.Cond_Add_Button.Size = New System.Drawing.Size(106, 40)
		Me.Cond_Add_Button.TabIndex = 103
		Me.Cond_Add_Button.Text = "Add"
		Me.Cond_Add_Button.UseVisualStyleBackColor = True
		'
		'BaseTool_Label
		'
		Me.BaseTool_Label.AutoSize = True
		Me.BaseTool_Label.Location = New System.Drawing.Point(16, 55)
		Me.BaseTool_Label.Name = "BaseTool_Label"
		Me.BaseTool_Label.Size = New System.Drawing.Size(34, 12)
		Me.BaseTool_Label.TabIndex = 100
		Me.BaseTool_Label.Text = "ツール"
		'
		'BaseStation_Label
		'
		Me.BaseStation_Label.AutoSize = True
		Me.BaseStation_Label.Location = New System.Drawing.Point(12, 19)
		Me.BaseStation_Label.Name = "BaseStation_Label"
		Me.BaseStation_Label.Size = New System.Drawing.Size(58, 12)
		Me.BaseStation_Label.TabIndex = 99
		Me.BaseStation_Label.Text = "ステーション"
		'
		'Cond_Del_Button
		'
		Me.Cond_Del_Button.Location = New System.Drawing.Point(118, 409)
		Me.Cond_Del_Button.Name = "Cond_Del_Button"
		Me.Cond_Del_Button.Size = New System.Drawing.Size(106, 40)
		Me.Cond_Del_Button.TabIndex = 98
		Me.Cond_Del_Button.Text = "Del"
		Me.Cond_Del_Button.UseVisualStyleBackColor = True
		'
		'MachineInfo_Button
		'
		Me.MachineInfo_Button.Location = New System.Drawing.Point(683, 409)
		Me.MachineInfo_Button.Name = "MachineInfo_Button"
		Me.MachineInfo_Button.Size = New System.Drawing.Size(106, 40)
		Me.MachineInfo_Button.TabIndex = 97
		Me.MachineInfo_Button.Text = "Button1"
		Me.MachineInfo_Button.UseVisualStyleBackColor = True
		'
		'WorkThicknessUnit_Label
		'
		Me.WorkThicknessUnit_Label.BackColor = System.Drawing.SystemColors.Control
		Me.WorkThicknessUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.WorkThicknessUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.WorkThicknessUnit_Label.Location = New System.Drawing.Point(176, 460)
		Me.WorkThicknessUnit_Label.Name = "WorkThicknessUnit_Label"
		Me.WorkThicknessUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.WorkThicknessUnit_Label.Size = New System.Drawing.Size(40, 19)
		Me.WorkThicknessUnit_Label.TabIndex = 96
		Me.WorkThicknessUnit_Label.Text = "mm"
		Me.WorkThicknessUnit_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'grdCutConditionName
		'
		Me.grdCutConditionName.AllowUserToAddRows = False
		Me.grdCutConditionName.AllowUserToDeleteRows = False
		Me.grdCutConditionName.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.grdCutConditionName.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdCutConditionName_CutConditionID_Column, Me.grdCutConditionName_CutConditionName_Column})
		Me.grdCutConditionName.Location = New System.Drawing.Point(759, 524)
		Me.grdCutConditionName.Name = "grdCutConditionName"
		Me.grdCutConditionName.ReadOnly = True
		Me.grdCutConditionName.RowTemplate.Height = 21
		' The hidden data grids are 60 high: Mono's DataGridView throws when CurrentCell moves below
		' row 0 of a grid too low to show one row, and the code walks them through CurrentCell.
		Me.grdCutConditionName.Size = New System.Drawing.Size(40, 60)
		Me.grdCutConditionName.TabIndex = 94
		Me.grdCutConditionName.Visible = False
		'
		'grdCutConditionName_CutConditionID_Column
		'
		Me.grdCutConditionName_CutConditionID_Column.HeaderText = "ConditionNo"
		Me.grdCutConditionName_CutConditionID_Column.Name = "grdCutConditionName_CutConditionID_Column"
		Me.grdCutConditionName_CutConditionID_Column.ReadOnly = True
		'
		'grdCutConditionName_CutConditionName_Column
		'
		Me.grdCutConditionName_CutConditionName_Column.HeaderText = "ConditionName"
		Me.grdCutConditionName_CutConditionName_Column.Name = "grdCutConditionName_CutConditionName_Column"
		Me.grdCutConditionName_CutConditionName_Column.ReadOnly = True
		'
		'Conditions_DataGrid
		'
		Me.Conditions_DataGrid.AllowUserToAddRows = False
		Me.Conditions_DataGrid.AllowUserToDeleteRows = False
		Me.Conditions_DataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.Conditions_DataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.OutputNum_Column, Me.Unit_Column, Me.Tool_Column, Me.Blade_Column, Me.Press_Column, Me.ZPos_Column, Me.Speed_Column, Me.CuttingCount_Column, Me.UpDownCut_Column, Me.Rpm_Column, Me.ZSpeed_Column, Me.VUncut_Column, Me.VOffset_Column})
		Me.Conditions_DataGrid.Location = New System.Drawing.Point(6, 96)
		Me.Conditions_DataGrid.Name = "Conditions_DataGrid"
		Me.Conditions_DataGrid.RowTemplate.Height = 21
		Me.Conditions_DataGrid.Size = New System.Drawing.Size(814, 291)
		Me.Conditions_DataGrid.TabIndex = 3
		'
		'OutputNum_Column
		'
		Me.OutputNum_Column.HeaderText = "出力順"
		Me.OutputNum_Column.Name = "OutputNum_Column"
		Me.OutputNum_Column.ReadOnly = True
		'
		'Unit_Column
		'
		Me.Unit_Column.HeaderText = "ユニット"
		Me.Unit_Column.Name = "Unit_Column"
		'
		'Tool_Column
		'
		Me.Tool_Column.HeaderText = "ツール"
		Me.Tool_Column.Name = "Tool_Column"
		Me.Tool_Column.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
		Me.Tool_Column.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
		'
		'Blade_Column
		'
		Me.Blade_Column.HeaderText = "刃の種類"
		Me.Blade_Column.Name = "Blade_Column"
		Me.Blade_Column.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
		Me.Blade_Column.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
		'
		'Press_Column
		'
		Me.Press_Column.HeaderText = "圧力"
		Me.Press_Column.Name = "Press_Column"
		'
		'ZPos_Column
		'
		Me.ZPos_Column.HeaderText = "Z位置"
		Me.ZPos_Column.Name = "ZPos_Column"
		'
		'Speed_Column
		'
		Me.Speed_Column.HeaderText = "スピード"
		Me.Speed_Column.Name = "Speed_Column"
		'
		'CuttingCount_Column
		'
		Me.CuttingCount_Column.HeaderText = "カット回数"
		Me.CuttingCount_Column.Name = "CuttingCount_Column"
		'
		'UpDownCut_Column
		'
		Me.UpDownCut_Column.HeaderText = "カット方向"
		Me.UpDownCut_Column.Name = "UpDownCut_Column"
		Me.UpDownCut_Column.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
		Me.UpDownCut_Column.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
		'
		'Rpm_Column
		'
		Me.Rpm_Column.HeaderText = "回転数"
		Me.Rpm_Column.Name = "Rpm_Column"
		'
		'ZSpeed_Column
		'
		Me.ZSpeed_Column.HeaderText = "Z速度"
		Me.ZSpeed_Column.Name = "ZSpeed_Column"
		'
		'VUncut_Column
		'
		Me.VUncut_Column.HeaderText = "V残し量"
		Me.VUncut_Column.Name = "VUncut_Column"
		'
		'VOffset_Column
		'
		Me.VOffset_Column.HeaderText = "V折り幅"
		Me.VOffset_Column.Name = "VOffset_Column"
		'
		'grdZAI
		'
		Me.grdZAI.AllowUserToAddRows = False
		Me.grdZAI.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdZAI_MATID_Column, Me.grdZAI_MATNAME_Column})
		Me.grdZAI.Location = New System.Drawing.Point(581, 524)
		Me.grdZAI.Name = "grdZAI"
		Me.grdZAI.Size = New System.Drawing.Size(49, 60)
		Me.grdZAI.TabIndex = 12
		Me.grdZAI.Visible = False
		'
		'grdZAI_MATID_Column
		'
		Me.grdZAI_MATID_Column.HeaderText = "MATID"
		Me.grdZAI_MATID_Column.Name = "grdZAI_MATID_Column"
		'
		'grdZAI_MATNAME_Column
		'
		Me.grdZAI_MATNAME_Column.HeaderText = "MATNAME"
		Me.grdZAI_MATNAME_Column.Name = "grdZAI_MATNAME_Column"
		'
		'WorkThickness_Text
		'
		Me.WorkThickness_Text.BackColor = System.Drawing.SystemColors.Window
		Me.WorkThickness_Text.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.WorkThickness_Text.ForeColor = System.Drawing.SystemColors.WindowText
		Me.WorkThickness_Text.Location = New System.Drawing.Point(97, 460)
		Me.WorkThickness_Text.MaxLength = 0
		Me.WorkThickness_Text.Name = "WorkThickness_Text"
		Me.WorkThickness_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.WorkThickness_Text.Size = New System.Drawing.Size(73, 19)
		Me.WorkThickness_Text.TabIndex = 94
		Me.WorkThickness_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'EditGrid
		'
		Me.EditGrid.AllowUserToAddRows = False
		Me.EditGrid.AllowUserToDeleteRows = False
		Me.EditGrid.AllowUserToResizeRows = False
		Me.EditGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.EditGrid.ColumnHeadersHeight = 22
		Me.EditGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.EditGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.EditGridColumn1, Me.EditGridColumn2, Me.EditGridColumn3, Me.EditGridColumn4, Me.EditGridColumn5, Me.EditGridColumn6, Me.EditGridColumn7, Me.EditGridColumn8, Me.EditGridColumn9})
		Me.EditGrid.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
		Me.EditGrid.Location = New System.Drawing.Point(12, 524)
		Me.EditGrid.Name = "EditGrid"
		Me.EditGrid.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.EditGrid.Size = New System.Drawing.Size(275, 26)
		Me.EditGrid.StandardTab = True
		Me.EditGrid.TabIndex = 2
		Me.EditGrid.Visible = False
		'
		'EditGridColumn1
		'
		Me.EditGridColumn1.HeaderText = ""
		Me.EditGridColumn1.Name = "EditGridColumn1"
		'
		'EditGridColumn2
		'
		Me.EditGridColumn2.HeaderText = ""
		Me.EditGridColumn2.Name = "EditGridColumn2"
		'
		'EditGridColumn3
		'
		Me.EditGridColumn3.HeaderText = ""
		Me.EditGridColumn3.Name = "EditGridColumn3"
		'
		'EditGridColumn4
		'
		Me.EditGridColumn4.HeaderText = ""
		Me.EditGridColumn4.Name = "EditGridColumn4"
		'
		'EditGridColumn5
		'
		Me.EditGridColumn5.HeaderText = ""
		Me.EditGridColumn5.Name = "EditGridColumn5"
		'
		'EditGridColumn6
		'
		Me.EditGridColumn6.HeaderText = ""
		Me.EditGridColumn6.Name = "EditGridColumn6"
		'
		'EditGridColumn7
		'
		Me.EditGridColumn7.HeaderText = ""
		Me.EditGridColumn7.Name = "EditGridColumn7"
		'
		'EditGridColumn8
		'
		Me.EditGridColumn8.HeaderText = ""
		Me.EditGridColumn8.Name = "EditGridColumn8"
		'
		'EditGridColumn9
		'
		Me.EditGridColumn9.HeaderText = ""
		Me.EditGridColumn9.Name = "EditGridColumn9"
		'
		'grdATU
		'
		Me.grdATU.AllowUserToAddRows = False
		Me.grdATU.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdATU_THICKNESSID_Column, Me.grdATU_THICKNESS_Column})
		Me.grdATU.Location = New System.Drawing.Point(541, 524)
		Me.grdATU.Name = "grdATU"
		Me.grdATU.Size = New System.Drawing.Size(41, 60)
		Me.grdATU.TabIndex = 11
		Me.grdATU.Visible = False
		'
		'grdATU_THICKNESSID_Column
		'
		Me.grdATU_THICKNESSID_Column.HeaderText = "THICKNESSID"
		Me.grdATU_THICKNESSID_Column.Name = "grdATU_THICKNESSID_Column"
		'
		'grdATU_THICKNESS_Column
		'
		Me.grdATU_THICKNESS_Column.HeaderText = "THICKNESS"
		Me.grdATU_THICKNESS_Column.Name = "grdATU_THICKNESS_Column"
		'
		'WorkThickness_Label
		'
		Me.WorkThickness_Label.BackColor = System.Drawing.SystemColors.Control
		Me.WorkThickness_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.WorkThickness_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.WorkThickness_Label.Location = New System.Drawing.Point(9, 455)
		Me.WorkThickness_Label.Name = "WorkThickness_Label"
		Me.WorkThickness_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.WorkThickness_Label.Size = New System.Drawing.Size(82, 29)
		Me.WorkThickness_Label.TabIndex = 95
		Me.WorkThickness_Label.Text = "ワーク厚"
		Me.WorkThickness_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'grdPEN
		'
		Me.grdPEN.AllowUserToAddRows = False
		Me.grdPEN.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdPEN_PENNO_Column, Me.grdPEN_PENNAME_Column, Me.grdPEN_PENTYPE_Column, Me.grdPEN_OFFSET_Column, Me.grdPEN_WIDTH_Column, Me.grdPEN_HEIGHT_Column, Me.grdPEN_DIAMETER_Column, Me.grdPEN_VCUTMINLENGTH_Column})
		Me.grdPEN.Location = New System.Drawing.Point(493, 524)
		Me.grdPEN.Name = "grdPEN"
		Me.grdPEN.Size = New System.Drawing.Size(41, 60)
		Me.grdPEN.TabIndex = 10
		Me.grdPEN.Visible = False
		'
		'grdPEN_PENNO_Column
		'
		Me.grdPEN_PENNO_Column.HeaderText = "PENNO"
		Me.grdPEN_PENNO_Column.Name = "grdPEN_PENNO_Column"
		'
		'grdPEN_PENNAME_Column
		'
		Me.grdPEN_PENNAME_Column.HeaderText = "PENNAME"
		Me.grdPEN_PENNAME_Column.Name = "grdPEN_PENNAME_Column"
		'
		'grdPEN_PENTYPE_Column
		'
		Me.grdPEN_PENTYPE_Column.HeaderText = "PENTYPE"
		Me.grdPEN_PENTYPE_Column.Name = "grdPEN_PENTYPE_Column"
		'
		'grdPEN_OFFSET_Column
		'
		Me.grdPEN_OFFSET_Column.HeaderText = "OFFSET"
		Me.grdPEN_OFFSET_Column.Name = "grdPEN_OFFSET_Column"
		'
		'grdPEN_WIDTH_Column
		'
		Me.grdPEN_WIDTH_Column.HeaderText = "WIDTH"
		Me.grdPEN_WIDTH_Column.Name = "grdPEN_WIDTH_Column"
		'
		'grdPEN_HEIGHT_Column
		'
		Me.grdPEN_HEIGHT_Column.HeaderText = "HEIGHT"
		Me.grdPEN_HEIGHT_Column.Name = "grdPEN_HEIGHT_Column"
		'
		'grdPEN_DIAMETER_Column
		'
		Me.grdPEN_DIAMETER_Column.HeaderText = "DIAMETER"
		Me.grdPEN_DIAMETER_Column.Name = "grdPEN_DIAMETER_Column"
		'
		'grdPEN_VCUTMINLENGTH_Column
		'
		Me.grdPEN_VCUTMINLENGTH_Column.HeaderText = "VCUTMINLENGTH"
		Me.grdPEN_VCUTMINLENGTH_Column.Name = "grdPEN_VCUTMINLENGTH_Column"
		'
		'grdJoken
		'
		Me.grdJoken.AllowUserToAddRows = False
		Me.grdJoken.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdJoken_CONDNO_Column, Me.grdJoken_UNIT_Column, Me.grdJoken_TOOLNO_Column, Me.grdJoken_CUTTERNO_Column, Me.grdJoken_CUTPRESS_Column, Me.grdJoken_CUTDOWN_Column, Me.grdJoken_CUTSPEED_Column, Me.grdJoken_CUTCOUNT_Column, Me.grdJoken_CUTDIR_Column, Me.grdJoken_RPM_Column, Me.grdJoken_ZSPEED_Column, Me.grdJoken_VUNCUT_Column, Me.grdJoken_VOFFSET_Column})
		Me.grdJoken.Location = New System.Drawing.Point(645, 524)
		Me.grdJoken.Name = "grdJoken"
		Me.grdJoken.Size = New System.Drawing.Size(41, 60)
		Me.grdJoken.TabIndex = 8
		Me.grdJoken.Visible = False
		'
		'grdJoken_CONDNO_Column
		'
		Me.grdJoken_CONDNO_Column.HeaderText = "CONDNO"
		Me.grdJoken_CONDNO_Column.Name = "grdJoken_CONDNO_Column"
		'
		'grdJoken_UNIT_Column
		'
		Me.grdJoken_UNIT_Column.HeaderText = "UNIT"
		Me.grdJoken_UNIT_Column.Name = "grdJoken_UNIT_Column"
		'
		'grdJoken_TOOLNO_Column
		'
		Me.grdJoken_TOOLNO_Column.HeaderText = "TOOLNO"
		Me.grdJoken_TOOLNO_Column.Name = "grdJoken_TOOLNO_Column"
		'
		'grdJoken_CUTTERNO_Column
		'
		Me.grdJoken_CUTTERNO_Column.HeaderText = "CUTTERNO"
		Me.grdJoken_CUTTERNO_Column.Name = "grdJoken_CUTTERNO_Column"
		'
		'grdJoken_CUTPRESS_Column
		'
		Me.grdJoken_CUTPRESS_Column.HeaderText = "CUTPRESS"
		Me.grdJoken_CUTPRESS_Column.Name = "grdJoken_CUTPRESS_Column"
		'
		'grdJoken_CUTDOWN_Column
		'
		Me.grdJoken_CUTDOWN_Column.HeaderText = "CUTDOWN"
		Me.grdJoken_CUTDOWN_Column.Name = "grdJoken_CUTDOWN_Column"
		'
		'grdJoken_CUTSPEED_Column
		'
		Me.grdJoken_CUTSPEED_Column.HeaderText = "CUTSPEED"
		Me.grdJoken_CUTSPEED_Column.Name = "grdJoken_CUTSPEED_Column"
		'
		'grdJoken_CUTCOUNT_Column
		'
		Me.grdJoken_CUTCOUNT_Column.HeaderText = "CUTCOUNT"
		Me.grdJoken_CUTCOUNT_Column.Name = "grdJoken_CUTCOUNT_Column"
		'
		'grdJoken_CUTDIR_Column
		'
		Me.grdJoken_CUTDIR_Column.HeaderText = "CUTDIR"
		Me.grdJoken_CUTDIR_Column.Name = "grdJoken_CUTDIR_Column"
		'
		'grdJoken_RPM_Column
		'
		Me.grdJoken_RPM_Column.HeaderText = "RPM"
		Me.grdJoken_RPM_Column.Name = "grdJoken_RPM_Column"
		'
		'grdJoken_ZSPEED_Column
		'
		Me.grdJoken_ZSPEED_Column.HeaderText = "ZSPEED"
		Me.grdJoken_ZSPEED_Column.Name = "grdJoken_ZSPEED_Column"
		'
		'grdJoken_VUNCUT_Column
		'
		Me.grdJoken_VUNCUT_Column.HeaderText = "VUNCUT"
		Me.grdJoken_VUNCUT_Column.Name = "grdJoken_VUNCUT_Column"
		'
		'grdJoken_VOFFSET_Column
		'
		Me.grdJoken_VOFFSET_Column.HeaderText = "VOFFSET"
		Me.grdJoken_VOFFSET_Column.Name = "grdJoken_VOFFSET_Column"
		'
		'grdCondSet
		'
		Me.grdCondSet.AllowUserToAddRows = False
		Me.grdCondSet.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdCondSet_CONDNO_Column, Me.grdCondSet_mWorkTHICKNESS_Column, Me.grdCondSet_CircleOverCut_Column, Me.grdCondSet_SITAFLAG_Column, Me.grdCondSet_STARTPRESS_Column, Me.grdCondSet_MinDiameter_Column, Me.grdCondSet_MINMUMR_Column, Me.grdCondSet_MINARC_Column, Me.grdCondSet_MINUnit_Column, Me.grdCondSet_MINTOOL_Column, Me.grdCondSet_MINRCUTTERID_Column, Me.grdCondSet_MINPRESS_Column, Me.grdCondSet_MINRZPOS_Column, Me.grdCondSet_MINRSPEED_Column, Me.grdCondSet_MINRZSPEED_Column, Me.grdCondSet_DEGSet_Column, Me.grdCondSet_Unit1DEG1_Column, Me.grdCondSet_Unit1DEG2_Column, Me.grdCondSet_Unit1DEG3_Column, Me.grdCondSet_Unit1DEG4_Column, Me.grdCondSet_Unit1DEG5_Column, Me.grdCondSet_Unit1DEG6_Column, Me.grdCondSet_Unit1DEG7_Column, Me.grdCondSet_Unit2DEG1_Column, Me.grdCondSet_Unit2DEG2_Column, Me.grdCondSet_Unit2DEG3_Column, Me.grdCondSet_Unit2DEG4_Column, Me.grdCondSet_Unit2DEG5_Column, Me.grdCondSet_Unit2DEG6_Column, Me.grdCondSet_Unit2DEG7_Column, Me.grdCondSet_Unit3DEG1_Column, Me.grdCondSet_Unit3DEG2_Column, Me.grdCondSet_Unit3DEG3_Column, Me.grdCondSet_Unit3DEG4_Column, Me.grdCondSet_Unit3DEG5_Column, Me.grdCondSet_Unit3DEG6_Column, Me.grdCondSet_Unit3DEG7_Column, Me.grdCondSet_CircleCutCount_Column, Me.grdCondSet_CircleCutCountDiameter_Column, Me.grdCondSet_CircleCutCountPlusCutTimes_Column, Me.grdCondSet_mUseOut_Column, Me.grdCondSet_mAdStEnd_Column, Me.grdCondSet_mJointSet_Column, Me.grdCondSet_mJointNum_Column, Me.grdCondSet_mJointL_Column, Me.grdCondSet_mJointH_Column, Me.grdCondSet_mJointPause_Column, Me.grdCondSet_mFinishCut_Column, Me.grdCondSet_mFinishOffset_Column, Me.grdCondSet_vPos_Column, Me.grdCondSet_vFoldW_Column, Me.grdCondSet_vDir_Column, Me.grdCondSet_vZUncutSingle_Column, Me.grdCondSet_vZUncutDouble_Column, Me.grdCondSet_vFoldWSingle_Column, Me.grdCondSet_vTheta_Column, Me.grdCondSet_vCutFoldSingleWay_Column, Me.grdCondSet_vCutFoldDoubleWay_Column, Me.grdCondSet_ArcCutSpeedFlag_Column, Me.grdCondSet_ArcCutSpeed_Column, Me.grdCondSet_FluteFlag_Column, Me.grdCondSet_FlutePressure_Column, Me.grdCondSet_FluteZpos_Column, Me.grdCondSet_FluteDeg_Column, Me.grdCondSet_mDrill_Column, Me.grdCondSet_mHatching_Column, Me.grdCondSet_mHatchSpace_Column, Me.grdCondSet_mHatchType_Column, Me.grdCondSet_mHatchRemain_Column, Me.grdCondSet_FluteSpeed_Column})
		Me.grdCondSet.Location = New System.Drawing.Point(701, 524)
		Me.grdCondSet.Name = "grdCondSet"
		Me.grdCondSet.Size = New System.Drawing.Size(49, 60)
		Me.grdCondSet.TabIndex = 9
		Me.grdCondSet.Visible = False
		'
		'grdCondSet_CONDNO_Column
		'
		Me.grdCondSet_CONDNO_Column.HeaderText = "CONDNO"
		Me.grdCondSet_CONDNO_Column.Name = "grdCondSet_CONDNO_Column"
		'
		'grdCondSet_mWorkTHICKNESS_Column
		'
		Me.grdCondSet_mWorkTHICKNESS_Column.HeaderText = "mWorkTHICKNESS"
		Me.grdCondSet_mWorkTHICKNESS_Column.Name = "grdCondSet_mWorkTHICKNESS_Column"
		'
		'grdCondSet_CircleOverCut_Column
		'
		Me.grdCondSet_CircleOverCut_Column.HeaderText = "CircleOverCut"
		Me.grdCondSet_CircleOverCut_Column.Name = "grdCondSet_CircleOverCut_Column"
		'
		'grdCondSet_SITAFLAG_Column
		'
		Me.grdCondSet_SITAFLAG_Column.HeaderText = "SITAFLAG"
		Me.grdCondSet_SITAFLAG_Column.Name = "grdCondSet_SITAFLAG_Column"
		'
		'grdCondSet_STARTPRESS_Column
		'
		Me.grdCondSet_STARTPRESS_Column.HeaderText = "STARTPRESS"
		Me.grdCondSet_STARTPRESS_Column.Name = "grdCondSet_STARTPRESS_Column"
		'
		'grdCondSet_MinDiameter_Column
		'
		Me.grdCondSet_MinDiameter_Column.HeaderText = "MinDiameter"
		Me.grdCondSet_MinDiameter_Column.Name = "grdCondSet_MinDiameter_Column"
		'
		'grdCondSet_MINMUMR_Column
		'
		Me.grdCondSet_MINMUMR_Column.HeaderText = "MINMUMR"
		Me.grdCondSet_MINMUMR_Column.Name = "grdCondSet_MINMUMR_Column"
		'
		'grdCondSet_MINARC_Column
		'
		Me.grdCondSet_MINARC_Column.HeaderText = "MINARC"
		Me.grdCondSet_MINARC_Column.Name = "grdCondSet_MINARC_Column"
		'
		'grdCondSet_MINUnit_Column
		'
		Me.grdCondSet_MINUnit_Column.HeaderText = "MINUnit"
		Me.grdCondSet_MINUnit_Column.Name = "grdCondSet_MINUnit_Column"
		'
		'grdCondSet_MINTOOL_Column
		'
		Me.grdCondSet_MINTOOL_Column.HeaderText = "MINTOOL"
		Me.grdCondSet_MINTOOL_Column.Name = "grdCondSet_MINTOOL_Column"
		'
		'grdCondSet_MINRCUTTERID_Column
		'
		Me.grdCondSet_MINRCUTTERID_Column.HeaderText = "MINRCUTTERID"
		Me.grdCondSet_MINRCUTTERID_Column.Name = "grdCondSet_MINRCUTTERID_Column"
		'
		'grdCondSet_MINPRESS_Column
		'
		Me.grdCondSet_MINPRESS_Column.HeaderText = "MINPRESS"
		Me.grdCondSet_MINPRESS_Column.Name = "grdCondSet_MINPRESS_Column"
		'
		'grdCondSet_MINRZPOS_Column
		'
		Me.grdCondSet_MINRZPOS_Column.HeaderText = "MINRZPOS"
		Me.grdCondSet_MINRZPOS_Column.Name = "grdCondSet_MINRZPOS_Column"
		'
		'grdCondSet_MINRSPEED_Column
		'
		Me.grdCondSet_MINRSPEED_Column.HeaderText = "MINRSPEED"
		Me.grdCondSet_MINRSPEED_Column.Name = "grdCondSet_MINRSPEED_Column"
		'
		'grdCondSet_MINRZSPEED_Column
		'
		Me.grdCondSet_MINRZSPEED_Column.HeaderText = "MINRZSPEED"
		Me.grdCondSet_MINRZSPEED_Column.Name = "grdCondSet_MINRZSPEED_Column"
		'
		'grdCondSet_DEGSet_Column
		'
		Me.grdCondSet_DEGSet_Column.HeaderText = "DEGSet"
		Me.InitializeComponentPart2()
		Me.InitializeComponentPart3()
		Me.InitializeComponentPart4()
		Me.InitializeComponentPart5()
	End Sub

#End Region

End Class

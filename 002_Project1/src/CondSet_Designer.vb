Partial Class CondSet
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Me.grdCondSet_DEGSet_Column.Name = "grdCondSet_DEGSet_Column"
        Me.grdCondSet_Unit1DEG1_Column.HeaderText = "Unit1DEG1"
        Me.grdCondSet_Unit1DEG1_Column.Name = "grdCondSet_Unit1DEG1_Column"
        Me.grdCondSet_Unit1DEG2_Column.HeaderText = "Unit1DEG2"
        Me.grdCondSet_Unit1DEG2_Column.Name = "grdCondSet_Unit1DEG2_Column"
        Me.grdCondSet_Unit1DEG3_Column.HeaderText = "Unit1DEG3"
        Me.grdCondSet_Unit1DEG3_Column.Name = "grdCondSet_Unit1DEG3_Column"
        Me.grdCondSet_Unit1DEG4_Column.HeaderText = "Unit1DEG4"
        Me.grdCondSet_Unit1DEG4_Column.Name = "grdCondSet_Unit1DEG4_Column"
        Me.grdCondSet_Unit1DEG5_Column.HeaderText = "Unit1DEG5"
        Me.grdCondSet_Unit1DEG5_Column.Name = "grdCondSet_Unit1DEG5_Column"
        Me.grdCondSet_Unit1DEG6_Column.HeaderText = "Unit1DEG6"
        Me.grdCondSet_Unit1DEG6_Column.Name = "grdCondSet_Unit1DEG6_Column"
        Me.grdCondSet_Unit1DEG7_Column.HeaderText = "Unit1DEG7"
        Me.grdCondSet_Unit1DEG7_Column.Name = "grdCondSet_Unit1DEG7_Column"
        Me.grdCondSet_Unit2DEG1_Column.HeaderText = "Unit2DEG1"
        Me.grdCondSet_Unit2DEG1_Column.Name = "grdCondSet_Unit2DEG1_Column"
        Me.grdCondSet_Unit2DEG2_Column.HeaderText = "Unit2DEG2"
        Me.grdCondSet_Unit2DEG2_Column.Name = "grdCondSet_Unit2DEG2_Column"
        Me.grdCondSet_Unit2DEG3_Column.HeaderText = "Unit2DEG3"
        Me.grdCondSet_Unit2DEG3_Column.Name = "grdCondSet_Unit2DEG3_Column"
        Me.grdCondSet_Unit2DEG4_Column.HeaderText = "Unit2DEG4"
        Me.grdCondSet_Unit2DEG4_Column.Name = "grdCondSet_Unit2DEG4_Column"
        Me.grdCondSet_Unit2DEG5_Column.HeaderText = "Unit2DEG5"
        Me.grdCondSet_Unit2DEG5_Column.Name = "grdCondSet_Unit2DEG5_Column"
        Me.grdCondSet_Unit2DEG6_Column.HeaderText = "Unit2DEG6"
        Me.grdCondSet_Unit2DEG6_Column.Name = "grdCondSet_Unit2DEG6_Column"
        Me.grdCondSet_Unit2DEG7_Column.HeaderText = "Unit2DEG7"
        Me.grdCondSet_Unit2DEG7_Column.Name = "grdCondSet_Unit2DEG7_Column"
        Me.grdCondSet_Unit3DEG1_Column.HeaderText = "Unit3DEG1"
        Me.grdCondSet_Unit3DEG1_Column.Name = "grdCondSet_Unit3DEG1_Column"
        Me.grdCondSet_Unit3DEG2_Column.HeaderText = "Unit3DEG2"
        Me.grdCondSet_Unit3DEG2_Column.Name = "grdCondSet_Unit3DEG2_Column"
        Me.grdCondSet_Unit3DEG3_Column.HeaderText = "Unit3DEG3"
        Me.grdCondSet_Unit3DEG3_Column.Name = "grdCondSet_Unit3DEG3_Column"
        Me.grdCondSet_Unit3DEG4_Column.HeaderText = "Unit3DEG4"
        Me.grdCondSet_Unit3DEG4_Column.Name = "grdCondSet_Unit3DEG4_Column"
        Me.grdCondSet_Unit3DEG5_Column.HeaderText = "Unit3DEG5"
        Me.grdCondSet_Unit3DEG5_Column.Name = "grdCondSet_Unit3DEG5_Column"
        Me.grdCondSet_Unit3DEG6_Column.HeaderText = "Unit3DEG6"
        Me.grdCondSet_Unit3DEG6_Column.Name = "grdCondSet_Unit3DEG6_Column"
        Me.grdCondSet_Unit3DEG7_Column.HeaderText = "Unit3DEG7"
        Me.grdCondSet_Unit3DEG7_Column.Name = "grdCondSet_Unit3DEG7_Column"
        Me.grdCondSet_CircleCutCount_Column.HeaderText = "CircleCutCount"
        Me.grdCondSet_CircleCutCount_Column.Name = "grdCondSet_CircleCutCount_Column"
        Me.grdCondSet_CircleCutCountDiameter_Column.HeaderText = "CircleCutCountDiameter"
        Me.grdCondSet_CircleCutCountDiameter_Column.Name = "grdCondSet_CircleCutCountDiameter_Column"
        Me.grdCondSet_CircleCutCountPlusCutTimes_Column.HeaderText = "CircleCutCountPlusCutTimes"
        Me.grdCondSet_CircleCutCountPlusCutTimes_Column.Name = "grdCondSet_CircleCutCountPlusCutTimes_Column"
        Me.grdCondSet_mUseOut_Column.HeaderText = "mUseOut"
        Me.grdCondSet_mUseOut_Column.Name = "grdCondSet_mUseOut_Column"
        Me.grdCondSet_mAdStEnd_Column.HeaderText = "mAdStEnd"
        Me.grdCondSet_mAdStEnd_Column.Name = "grdCondSet_mAdStEnd_Column"
        Me.grdCondSet_mJointSet_Column.HeaderText = "mJointSet"
        Me.grdCondSet_mJointSet_Column.Name = "grdCondSet_mJointSet_Column"
        Me.grdCondSet_mJointNum_Column.HeaderText = "mJointNum"
        Me.grdCondSet_mJointNum_Column.Name = "grdCondSet_mJointNum_Column"
        Me.grdCondSet_mJointL_Column.HeaderText = "mJointL"
        Me.grdCondSet_mJointL_Column.Name = "grdCondSet_mJointL_Column"
        Me.grdCondSet_mJointH_Column.HeaderText = "mJointH"
        Me.grdCondSet_mJointH_Column.Name = "grdCondSet_mJointH_Column"
        Me.grdCondSet_mJointPause_Column.HeaderText = "mJointPause"
        Me.grdCondSet_mJointPause_Column.Name = "grdCondSet_mJointPause_Column"
        Me.grdCondSet_mFinishCut_Column.HeaderText = "mFinishCut"
        Me.grdCondSet_mFinishCut_Column.Name = "grdCondSet_mFinishCut_Column"
        Me.grdCondSet_mFinishOffset_Column.HeaderText = "mFinishOffset"
        Me.grdCondSet_mFinishOffset_Column.Name = "grdCondSet_mFinishOffset_Column"
        Me.grdCondSet_vPos_Column.HeaderText = "vPos"
        Me.grdCondSet_vPos_Column.Name = "grdCondSet_vPos_Column"
        Me.grdCondSet_vFoldW_Column.HeaderText = "vFoldW"
        Me.grdCondSet_vFoldW_Column.Name = "grdCondSet_vFoldW_Column"
        Me.grdCondSet_vDir_Column.HeaderText = "vDir"
        Me.grdCondSet_vDir_Column.Name = "grdCondSet_vDir_Column"
        Me.grdCondSet_vZUncutSingle_Column.HeaderText = "vZUncutSingle"
        Me.grdCondSet_vZUncutSingle_Column.Name = "grdCondSet_vZUncutSingle_Column"
        Me.grdCondSet_vZUncutDouble_Column.HeaderText = "vZUncutDouble"
        Me.grdCondSet_vZUncutDouble_Column.Name = "grdCondSet_vZUncutDouble_Column"
        Me.grdCondSet_vFoldWSingle_Column.HeaderText = "vFoldWSingle"
        Me.grdCondSet_vFoldWSingle_Column.Name = "grdCondSet_vFoldWSingle_Column"
        Me.grdCondSet_vTheta_Column.HeaderText = "vTheta"
        Me.grdCondSet_vTheta_Column.Name = "grdCondSet_vTheta_Column"
        Me.grdCondSet_vCutFoldSingleWay_Column.HeaderText = "vCutFoldSingleWay"
        Me.grdCondSet_vCutFoldSingleWay_Column.Name = "grdCondSet_vCutFoldSingleWay_Column"
        Me.grdCondSet_vCutFoldDoubleWay_Column.HeaderText = "vCutFoldDoubleWay"
        Me.grdCondSet_vCutFoldDoubleWay_Column.Name = "grdCondSet_vCutFoldDoubleWay_Column"
        Me.grdCondSet_ArcCutSpeedFlag_Column.HeaderText = "ArcCutSpeedFlag"
        Me.grdCondSet_ArcCutSpeedFlag_Column.Name = "grdCondSet_ArcCutSpeedFlag_Column"
        Me.grdCondSet_ArcCutSpeed_Column.HeaderText = "ArcCutSpeed"
        Me.grdCondSet_ArcCutSpeed_Column.Name = "grdCondSet_ArcCutSpeed_Column"
        Me.grdCondSet_FluteFlag_Column.HeaderText = "FluteFlag"
        Me.grdCondSet_FluteFlag_Column.Name = "grdCondSet_FluteFlag_Column"
        Me.grdCondSet_FlutePressure_Column.HeaderText = "FlutePressure"
        Me.grdCondSet_FlutePressure_Column.Name = "grdCondSet_FlutePressure_Column"
        Me.grdCondSet_FluteZpos_Column.HeaderText = "FluteZpos"
        Me.grdCondSet_FluteZpos_Column.Name = "grdCondSet_FluteZpos_Column"
        Me.grdCondSet_FluteDeg_Column.HeaderText = "FluteDeg"
        Me.grdCondSet_FluteDeg_Column.Name = "grdCondSet_FluteDeg_Column"
        Me.grdCondSet_mDrill_Column.HeaderText = "mDrill"
        Me.grdCondSet_mDrill_Column.Name = "grdCondSet_mDrill_Column"
        Me.grdCondSet_mHatching_Column.HeaderText = "mHatching"
        Me.grdCondSet_mHatching_Column.Name = "grdCondSet_mHatching_Column"
        Me.grdCondSet_mHatchSpace_Column.HeaderText = "mHatchSpace"
        Me.grdCondSet_mHatchSpace_Column.Name = "grdCondSet_mHatchSpace_Column"
        Me.grdCondSet_mHatchType_Column.HeaderText = "mHatchType"
        Me.grdCondSet_mHatchType_Column.Name = "grdCondSet_mHatchType_Column"
        Me.grdCondSet_mHatchRemain_Column.HeaderText = "mHatchRemain"
        Me.grdCondSet_mHatchRemain_Column.Name = "grdCondSet_mHatchRemain_Column"
        Me.grdCondSet_FluteSpeed_Column.HeaderText = "FluteSpeed"
        Me.grdCondSet_FluteSpeed_Column.Name = "grdCondSet_FluteSpeed_Column"
        Me.TabPage_DetailSetting.Controls.Add(Me.FluteSettingFrame)
        Me.TabPage_DetailSetting.Controls.Add(Me.ArcCutSpeed_Flame)
        Me.TabPage_DetailSetting.Controls.Add(Me.CutAngleForCircle_360_Option)
        Me.TabPage_DetailSetting.Controls.Add(Me.CutAngleForCircle_390_Option)
        Me.TabPage_DetailSetting.Controls.Add(Me.CutAngleForCircle_Frame)
        Me.TabPage_DetailSetting.Controls.Add(Me.StartPenPressCorrect_Frame)
        Me.TabPage_DetailSetting.Controls.Add(Me.DontRewrite_Check)
        Me.TabPage_DetailSetting.Controls.Add(Me.MinDiameter_Frame)
        Me.TabPage_DetailSetting.Controls.Add(Me.CircleThetaCorrectFrame)
        Me.TabPage_DetailSetting.Controls.Add(Me.CircleCutCount_Frame)
        Me.TabPage_DetailSetting.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_DetailSetting.Name = "TabPage_DetailSetting"
        Me.TabPage_DetailSetting.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_DetailSetting.Size = New System.Drawing.Size(826, 486)
        Me.TabPage_DetailSetting.TabIndex = 1
        Me.TabPage_DetailSetting.Text = "TabPage_DetailSetting"
        Me.TabPage_DetailSetting.UseVisualStyleBackColor = True
        '
        'FluteSettingFrame
        '
        Me.FluteSettingFrame.BackColor = System.Drawing.SystemColors.Control
        Me.FluteSettingFrame.Controls.Add(Me.FluteSpeedUnit_Label)
        Me.FluteSettingFrame.Controls.Add(Me.FluteSpeed_Text)
        Me.FluteSettingFrame.Controls.Add(Me.FluteSpeed_Label)
        Me.FluteSettingFrame.Controls.Add(Me.Flute_Image)
        Me.FluteSettingFrame.Controls.Add(Me.FluteDegUnit_Label)
        Me.FluteSettingFrame.Controls.Add(Me.FluteZPosUnit_Label)
        Me.FluteSettingFrame.Controls.Add(Me.FlutePressUnit_Label)
        Me.FluteSettingFrame.Controls.Add(Me.FluteDeg_Text)
        Me.FluteSettingFrame.Controls.Add(Me.FluteDeg_Label)
        Me.FluteSettingFrame.Controls.Add(Me.Flute_Label2)
        Me.FluteSettingFrame.Controls.Add(Me.FluteZPos_Text)
        Me.FluteSettingFrame.Controls.Add(Me.FlutePress_Text)
        Me.FluteSettingFrame.Controls.Add(Me.FluteZPos_Label)
        Me.FluteSettingFrame.Controls.Add(Me.FlutePress_Label)
        Me.FluteSettingFrame.Controls.Add(Me.Flute_Label1)
        Me.FluteSettingFrame.Controls.Add(Me.Flute_Check)
        Me.FluteSettingFrame.Location = New System.Drawing.Point(443, 316)
        Me.FluteSettingFrame.Name = "FluteSettingFrame"
        Me.FluteSettingFrame.Size = New System.Drawing.Size(376, 164)
        Me.FluteSettingFrame.TabIndex = 10
        Me.FluteSettingFrame.TabStop = False
        '
        'FluteSpeedUnit_Label
        '
        Me.FluteSpeedUnit_Label.AutoSize = True
        Me.FluteSpeedUnit_Label.Location = New System.Drawing.Point(149, 91)
        Me.FluteSpeedUnit_Label.Name = "FluteSpeedUnit_Label"
        Me.FluteSpeedUnit_Label.Size = New System.Drawing.Size(32, 12)
        Me.FluteSpeedUnit_Label.TabIndex = 10
        Me.FluteSpeedUnit_Label.Text = "cm/s"
        '
        'FluteSpeed_Text
        '
        Me.FluteSpeed_Text.Location = New System.Drawing.Point(83, 88)
        Me.FluteSpeed_Text.Name = "FluteSpeed_Text"
        Me.FluteSpeed_Text.Size = New System.Drawing.Size(60, 19)
        Me.FluteSpeed_Text.TabIndex = 9
        '
        'FluteSpeed_Label
        '
        Me.FluteSpeed_Label.Location = New System.Drawing.Point(8, 91)
        Me.FluteSpeed_Label.Name = "FluteSpeed_Label"
        Me.FluteSpeed_Label.Size = New System.Drawing.Size(70, 12)
        Me.FluteSpeed_Label.TabIndex = 8
        Me.FluteSpeed_Label.Text = "速度:"
        Me.FluteSpeed_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Flute_Image
        '
        Me.Flute_Image.Image = My.Resources.Resources.Flute_CondUI_JP
        Me.Flute_Image.Location = New System.Drawing.Point(186, 10)
        Me.Flute_Image.Name = "Flute_Image"
        Me.Flute_Image.Size = New System.Drawing.Size(180, 134)
        Me.Flute_Image.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Flute_Image.TabIndex = 12
        Me.Flute_Image.TabStop = False
        '
        'FluteDegUnit_Label
        '
        Me.FluteDegUnit_Label.AutoSize = True
        Me.FluteDegUnit_Label.Location = New System.Drawing.Point(149, 136)
        Me.FluteDegUnit_Label.Name = "FluteDegUnit_Label"
        Me.FluteDegUnit_Label.Size = New System.Drawing.Size(17, 12)
        Me.FluteDegUnit_Label.TabIndex = 14
        Me.FluteDegUnit_Label.Text = "°"
        '
        'FluteZPosUnit_Label
        '
        Me.FluteZPosUnit_Label.AutoSize = True
        Me.FluteZPosUnit_Label.Location = New System.Drawing.Point(149, 69)
        Me.FluteZPosUnit_Label.Name = "FluteZPosUnit_Label"
        Me.FluteZPosUnit_Label.Size = New System.Drawing.Size(23, 12)
        Me.FluteZPosUnit_Label.TabIndex = 7
        Me.FluteZPosUnit_Label.Text = "mm"
        '
        'FlutePressUnit_Label
        '
        Me.FlutePressUnit_Label.AutoSize = True
        Me.FlutePressUnit_Label.Location = New System.Drawing.Point(149, 47)
        Me.FlutePressUnit_Label.Name = "FlutePressUnit_Label"
        Me.FlutePressUnit_Label.Size = New System.Drawing.Size(11, 12)
        Me.FlutePressUnit_Label.TabIndex = 4
        Me.FlutePressUnit_Label.Text = "g"
        '
        'FluteDeg_Text
        '
        Me.FluteDeg_Text.Location = New System.Drawing.Point(83, 133)
        Me.FluteDeg_Text.Name = "FluteDeg_Text"
        Me.FluteDeg_Text.Size = New System.Drawing.Size(60, 19)
        Me.FluteDeg_Text.TabIndex = 13
        '
        'FluteDeg_Label
        '
        Me.FluteDeg_Label.Location = New System.Drawing.Point(8, 136)
        Me.FluteDeg_Label.Name = "FluteDeg_Label"
        Me.FluteDeg_Label.Size = New System.Drawing.Size(70, 12)
        Me.FluteDeg_Label.TabIndex = 12
        Me.FluteDeg_Label.Text = "角度:"
        Me.FluteDeg_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Flute_Label2
        '
        Me.Flute_Label2.AutoSize = True
        Me.Flute_Label2.Location = New System.Drawing.Point(18, 114)
        Me.Flute_Label2.Name = "Flute_Label2"
        Me.Flute_Label2.Size = New System.Drawing.Size(111, 12)
        Me.Flute_Label2.TabIndex = 11
        Me.Flute_Label2.Text = "紙幅方向の角度設定"
        '
        'FluteZPos_Text
        '
        Me.FluteZPos_Text.Location = New System.Drawing.Point(83, 66)
        Me.FluteZPos_Text.Name = "FluteZPos_Text"
        Me.FluteZPos_Text.Size = New System.Drawing.Size(60, 19)
        Me.FluteZPos_Text.TabIndex = 6
        '
        'FlutePress_Text
        '
        Me.FlutePress_Text.Location = New System.Drawing.Point(83, 44)
        Me.FlutePress_Text.Name = "FlutePress_Text"
        Me.FlutePress_Text.Size = New System.Drawing.Size(60, 19)
        Me.FlutePress_Text.TabIndex = 3
        '
        'FluteZPos_Label
        '
        Me.FluteZPos_Label.Location = New System.Drawing.Point(8, 69)
        Me.FluteZPos_Label.Name = "FluteZPos_Label"
        Me.FluteZPos_Label.Size = New System.Drawing.Size(70, 12)
        Me.FluteZPos_Label.TabIndex = 5
        Me.FluteZPos_Label.Text = "Z位置:"
        Me.FluteZPos_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'FlutePress_Label
        '
        Me.FlutePress_Label.Location = New System.Drawing.Point(8, 51)
        Me.FlutePress_Label.Name = "FlutePress_Label"
        Me.FlutePress_Label.Size = New System.Drawing.Size(70, 12)
        Me.FlutePress_Label.TabIndex = 2
        Me.FlutePress_Label.Text = "圧力:"
        Me.FlutePress_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Flute_Label1
        '
        Me.Flute_Label1.AutoSize = True
        Me.Flute_Label1.Location = New System.Drawing.Point(18, 26)
        Me.Flute_Label1.Name = "Flute_Label1"
        Me.Flute_Label1.Size = New System.Drawing.Size(123, 12)
        Me.Flute_Label1.TabIndex = 1
        Me.Flute_Label1.Text = "紙幅方向カット時の条件"
        '
        'Flute_Check
        '
        Me.Flute_Check.AutoSize = True
        Me.Flute_Check.Location = New System.Drawing.Point(5, -2)
        Me.Flute_Check.Name = "Flute_Check"
        Me.Flute_Check.Size = New System.Drawing.Size(84, 16)
        Me.Flute_Check.TabIndex = 0
        Me.Flute_Check.Text = "フルート方向"
        Me.Flute_Check.UseVisualStyleBackColor = True
        '
        'ArcCutSpeed_Flame
        '
        Me.ArcCutSpeed_Flame.BackColor = System.Drawing.SystemColors.Control
        Me.ArcCutSpeed_Flame.Controls.Add(Me.ArcCutSpeed_Label)
        Me.ArcCutSpeed_Flame.Controls.Add(Me.ArcCutSpeed_Text)
        Me.ArcCutSpeed_Flame.Controls.Add(Me.ArcCutSpeed_Check)
        Me.ArcCutSpeed_Flame.Location = New System.Drawing.Point(227, 6)
        Me.ArcCutSpeed_Flame.Name = "ArcCutSpeed_Flame"
        Me.ArcCutSpeed_Flame.Size = New System.Drawing.Size(210, 57)
        Me.ArcCutSpeed_Flame.TabIndex = 9
        Me.ArcCutSpeed_Flame.TabStop = False
        '
        'ArcCutSpeed_Label
        '
        Me.ArcCutSpeed_Label.AutoSize = True
        Me.ArcCutSpeed_Label.Location = New System.Drawing.Point(114, 30)
        Me.ArcCutSpeed_Label.Name = "ArcCutSpeed_Label"
        Me.ArcCutSpeed_Label.Size = New System.Drawing.Size(32, 12)
        Me.ArcCutSpeed_Label.TabIndex = 2
        Me.ArcCutSpeed_Label.Text = "cm/s"
        '
        'ArcCutSpeed_Text
        '
        Me.ArcCutSpeed_Text.Location = New System.Drawing.Point(46, 23)
        Me.ArcCutSpeed_Text.Name = "ArcCutSpeed_Text"
        Me.ArcCutSpeed_Text.Size = New System.Drawing.Size(65, 19)
        Me.ArcCutSpeed_Text.TabIndex = 1
        '
        'ArcCutSpeed_Check
        '
        Me.ArcCutSpeed_Check.AutoSize = True
        Me.ArcCutSpeed_Check.Location = New System.Drawing.Point(9, 0)
        Me.ArcCutSpeed_Check.Name = "ArcCutSpeed_Check"
        Me.ArcCutSpeed_Check.Size = New System.Drawing.Size(96, 16)
        Me.ArcCutSpeed_Check.TabIndex = 0
        Me.ArcCutSpeed_Check.Text = "円弧カット速度"
        Me.ArcCutSpeed_Check.UseVisualStyleBackColor = True
        '
        'StartPenPressCorrect_Frame
        '
        Me.StartPenPressCorrect_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.StartPenPressCorrect_Frame.Controls.Add(Me.StartPenPressCorrect_Check)
        Me.StartPenPressCorrect_Frame.Controls.Add(Me.StartPenPressCorrect_Text)
        Me.StartPenPressCorrect_Frame.Controls.Add(Me.StartPenPressCorrect_Label)
        Me.StartPenPressCorrect_Frame.Controls.Add(Me.StartPenPressCorrectUnit_Label)
        Me.StartPenPressCorrect_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StartPenPressCorrect_Frame.Location = New System.Drawing.Point(12, 69)
        Me.StartPenPressCorrect_Frame.Name = "StartPenPressCorrect_Frame"
        Me.StartPenPressCorrect_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.StartPenPressCorrect_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPenPressCorrect_Frame.Size = New System.Drawing.Size(425, 60)
        Me.StartPenPressCorrect_Frame.TabIndex = 2
        Me.StartPenPressCorrect_Frame.TabStop = False
        '
        'StartPenPressCorrect_Check
        '
        Me.StartPenPressCorrect_Check.AutoSize = True
        Me.StartPenPressCorrect_Check.BackColor = System.Drawing.SystemColors.Control
        Me.StartPenPressCorrect_Check.Cursor = System.Windows.Forms.Cursors.Default
        Me.StartPenPressCorrect_Check.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StartPenPressCorrect_Check.Location = New System.Drawing.Point(8, -1)
        Me.StartPenPressCorrect_Check.Name = "StartPenPressCorrect_Check"
        Me.StartPenPressCorrect_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPenPressCorrect_Check.Size = New System.Drawing.Size(132, 16)
        Me.StartPenPressCorrect_Check.TabIndex = 0
        Me.StartPenPressCorrect_Check.Text = "開始時刃先圧力補正"
        Me.StartPenPressCorrect_Check.UseVisualStyleBackColor = False
        '
        'StartPenPressCorrect_Text
        '
        Me.StartPenPressCorrect_Text.BackColor = System.Drawing.SystemColors.Window
        Me.StartPenPressCorrect_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.StartPenPressCorrect_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.StartPenPressCorrect_Text.Location = New System.Drawing.Point(83, 24)
        Me.StartPenPressCorrect_Text.MaxLength = 0
        Me.StartPenPressCorrect_Text.Name = "StartPenPressCorrect_Text"
        Me.StartPenPressCorrect_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPenPressCorrect_Text.Size = New System.Drawing.Size(65, 19)
        Me.StartPenPressCorrect_Text.TabIndex = 1
        Me.StartPenPressCorrect_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'StartPenPressCorrect_Label
        '
        Me.StartPenPressCorrect_Label.BackColor = System.Drawing.SystemColors.Control
        Me.StartPenPressCorrect_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.StartPenPressCorrect_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StartPenPressCorrect_Label.Location = New System.Drawing.Point(15, 24)
        Me.StartPenPressCorrect_Label.Name = "StartPenPressCorrect_Label"
        Me.StartPenPressCorrect_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPenPressCorrect_Label.Size = New System.Drawing.Size(62, 19)
        Me.StartPenPressCorrect_Label.TabIndex = 42
        Me.StartPenPressCorrect_Label.Text = "補正量"
        Me.StartPenPressCorrect_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'StartPenPressCorrectUnit_Label
        '
        Me.StartPenPressCorrectUnit_Label.AutoSize = True
        Me.StartPenPressCorrectUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.StartPenPressCorrectUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.StartPenPressCorrectUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.StartPenPressCorrectUnit_Label.Location = New System.Drawing.Point(154, 31)
        Me.StartPenPressCorrectUnit_Label.Name = "StartPenPressCorrectUnit_Label"
        Me.StartPenPressCorrectUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPenPressCorrectUnit_Label.Size = New System.Drawing.Size(11, 12)
        Me.StartPenPressCorrectUnit_Label.TabIndex = 29
        Me.StartPenPressCorrectUnit_Label.Text = "g"
        '
        'DontRewrite_Check
        '
        Me.DontRewrite_Check.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DontRewrite_Check.AutoSize = True
        Me.DontRewrite_Check.BackColor = System.Drawing.SystemColors.Control
        Me.DontRewrite_Check.Cursor = System.Windows.Forms.Cursors.Default
        Me.DontRewrite_Check.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DontRewrite_Check.Location = New System.Drawing.Point(677, 532)
        Me.DontRewrite_Check.Name = "DontRewrite_Check"
        Me.DontRewrite_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DontRewrite_Check.Size = New System.Drawing.Size(143, 16)
        Me.DontRewrite_Check.TabIndex = 8
        Me.DontRewrite_Check.Text = "データベースに保存しない"
        Me.DontRewrite_Check.UseVisualStyleBackColor = False
        Me.DontRewrite_Check.Visible = False
        '
        'MinDiameter_Frame
        '
        Me.MinDiameter_Frame.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.MinDiameter_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameter_Frame.Controls.Add(Me.MinDiameterOutputCondition_Frame)
        Me.MinDiameter_Frame.Controls.Add(Me.MinArcRadius_Text)
        Me.MinDiameter_Frame.Controls.Add(Me.MinDiameterToolNum_Text)
        Me.MinDiameter_Frame.Controls.Add(Me.MinDiameter_Check)
        Me.MinDiameter_Frame.Controls.Add(Me.MinDiameter_Text)
        Me.MinDiameter_Frame.Controls.Add(Me.MinArcRadiusUnit_Label)
        Me.MinDiameter_Frame.Controls.Add(Me.MinArcRadius_Label)
        Me.MinDiameter_Frame.Controls.Add(Me.MinDiameterToolNum_Label)
        Me.MinDiameter_Frame.Controls.Add(Me.MinDiameterUnit_Label)
        Me.MinDiameter_Frame.Controls.Add(Me.MinDiameterOutput_Frame)
        Me.MinDiameter_Frame.Controls.Add(Me.MinDiameter_Label)
        Me.MinDiameter_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameter_Frame.Location = New System.Drawing.Point(12, 136)
        Me.MinDiameter_Frame.Name = "MinDiameter_Frame"
        Me.MinDiameter_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.MinDiameter_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameter_Frame.Size = New System.Drawing.Size(425, 262)
        Me.MinDiameter_Frame.TabIndex = 1
        Me.MinDiameter_Frame.TabStop = False
        '
        'MinDiameterOutputCondition_Frame
        '
        Me.MinDiameterOutputCondition_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameterOutputCondition_Frame.Controls.Add(Me.MinDiameterZSpeed_Text)
        Me.MinDiameterOutputCondition_Frame.Controls.Add(Me.MinDiameterZSpeedUnit_Label)
        Me.MinDiameterOutputCondition_Frame.Controls.Add(Me.MinDiameterBlade_Combo)
        Me.MinDiameterOutputCondition_Frame.Controls.Add(Me.MinDiameterSpeed_Text)
        Me.MinDiameterOutputCondition_Frame.Controls.Add(Me.MinDiameterZSpeed_Label)
        Me.MinDiameterOutputCondition_Frame.Controls.Add(Me.MinDiameterPress_Text)
        Me.MinDiameterOutputCondition_Frame.Controls.Add(Me.MinDiameterZPos_Text)
        Me.MinDiameterOutputCondition_Frame.Controls.Add(Me.MinDiameterZPosUnit_Label)
        Me.MinDiameterOutputCondition_Frame.Controls.Add(Me.MinDiameterZPos_Label)
        Me.MinDiameterOutputCondition_Frame.Controls.Add(Me.MinDiameterPressUnit_Label)
        Me.MinDiameterOutputCondition_Frame.Controls.Add(Me.MinDiameterSpeedUnit_Label)
        Me.MinDiameterOutputCondition_Frame.Controls.Add(Me.MinDiameterBlade_Label)
        Me.MinDiameterOutputCondition_Frame.Controls.Add(Me.MinDiameterPress_Label)
        Me.MinDiameterOutputCondition_Frame.Controls.Add(Me.MinDiameterSpeed_Label)
        Me.MinDiameterOutputCondition_Frame.Controls.Add(Me.MinDiameterTool_ComboBox)
        Me.MinDiameterOutputCondition_Frame.Controls.Add(Me.MinDiameterTool_Label)
        Me.MinDiameterOutputCondition_Frame.Controls.Add(Me.MinDiameterToolUnit_ComboBox)
        Me.MinDiameterOutputCondition_Frame.Controls.Add(Me.MinDiameterToolUnit_Label)
        Me.MinDiameterOutputCondition_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameterOutputCondition_Frame.Location = New System.Drawing.Point(9, 55)
        Me.MinDiameterOutputCondition_Frame.Name = "MinDiameterOutputCondition_Frame"
        Me.MinDiameterOutputCondition_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.MinDiameterOutputCondition_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterOutputCondition_Frame.Size = New System.Drawing.Size(407, 194)
        Me.MinDiameterOutputCondition_Frame.TabIndex = 17
        Me.MinDiameterOutputCondition_Frame.TabStop = False
        Me.MinDiameterOutputCondition_Frame.Text = "出力条件"
        '
        'MinDiameterZSpeed_Text
        '
        Me.MinDiameterZSpeed_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MinDiameterZSpeed_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MinDiameterZSpeed_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MinDiameterZSpeed_Text.Location = New System.Drawing.Point(94, 160)
        Me.MinDiameterZSpeed_Text.MaxLength = 0
        Me.MinDiameterZSpeed_Text.Name = "MinDiameterZSpeed_Text"
        Me.MinDiameterZSpeed_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterZSpeed_Text.Size = New System.Drawing.Size(81, 19)
        Me.MinDiameterZSpeed_Text.TabIndex = 30
        Me.MinDiameterZSpeed_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MinDiameterZSpeedUnit_Label
        '
        Me.MinDiameterZSpeedUnit_Label.AutoSize = True
        Me.MinDiameterZSpeedUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameterZSpeedUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameterZSpeedUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameterZSpeedUnit_Label.Location = New System.Drawing.Point(181, 167)
        Me.MinDiameterZSpeedUnit_Label.Name = "MinDiameterZSpeedUnit_Label"
        Me.MinDiameterZSpeedUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterZSpeedUnit_Label.Size = New System.Drawing.Size(35, 12)
        Me.MinDiameterZSpeedUnit_Label.TabIndex = 32
        Me.MinDiameterZSpeedUnit_Label.Text = "mm/s"
        '
        'MinDiameterBlade_Combo
        '
        Me.MinDiameterBlade_Combo.BackColor = System.Drawing.SystemColors.Window
        Me.MinDiameterBlade_Combo.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameterBlade_Combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MinDiameterBlade_Combo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MinDiameterBlade_Combo.Location = New System.Drawing.Point(94, 74)
        Me.MinDiameterBlade_Combo.Name = "MinDiameterBlade_Combo"
        Me.MinDiameterBlade_Combo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterBlade_Combo.Size = New System.Drawing.Size(275, 20)
        Me.MinDiameterBlade_Combo.TabIndex = 4
        '
        'MinDiameterSpeed_Text
        '
        Me.MinDiameterSpeed_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MinDiameterSpeed_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MinDiameterSpeed_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MinDiameterSpeed_Text.Location = New System.Drawing.Point(94, 135)
        Me.MinDiameterSpeed_Text.MaxLength = 0
        Me.MinDiameterSpeed_Text.Name = "MinDiameterSpeed_Text"
        Me.MinDiameterSpeed_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterSpeed_Text.Size = New System.Drawing.Size(81, 19)
        Me.MinDiameterSpeed_Text.TabIndex = 7
        Me.MinDiameterSpeed_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MinDiameterZSpeed_Label
        '
        Me.MinDiameterZSpeed_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameterZSpeed_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameterZSpeed_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameterZSpeed_Label.Location = New System.Drawing.Point(38, 160)
        Me.MinDiameterZSpeed_Label.Name = "MinDiameterZSpeed_Label"
        Me.MinDiameterZSpeed_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterZSpeed_Label.Size = New System.Drawing.Size(50, 19)
        Me.MinDiameterZSpeed_Label.TabIndex = 31
        Me.MinDiameterZSpeed_Label.Text = "Z速度:"
        Me.MinDiameterZSpeed_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MinDiameterPress_Text
        '
        Me.MinDiameterPress_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MinDiameterPress_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MinDiameterPress_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MinDiameterPress_Text.Location = New System.Drawing.Point(94, 110)
        Me.MinDiameterPress_Text.MaxLength = 0
        Me.MinDiameterPress_Text.Name = "MinDiameterPress_Text"
        Me.MinDiameterPress_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterPress_Text.Size = New System.Drawing.Size(81, 19)
        Me.MinDiameterPress_Text.TabIndex = 6
        Me.MinDiameterPress_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MinDiameterZPos_Text
        '
        Me.MinDiameterZPos_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MinDiameterZPos_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MinDiameterZPos_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MinDiameterZPos_Text.Location = New System.Drawing.Point(284, 110)
        Me.MinDiameterZPos_Text.MaxLength = 0
        Me.MinDiameterZPos_Text.Name = "MinDiameterZPos_Text"
        Me.MinDiameterZPos_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterZPos_Text.Size = New System.Drawing.Size(81, 19)
        Me.MinDiameterZPos_Text.TabIndex = 24
        Me.MinDiameterZPos_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MinDiameterZPosUnit_Label
        '
        Me.MinDiameterZPosUnit_Label.AutoSize = True
        Me.MinDiameterZPosUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameterZPosUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameterZPosUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameterZPosUnit_Label.Location = New System.Drawing.Point(371, 117)
        Me.MinDiameterZPosUnit_Label.Name = "MinDiameterZPosUnit_Label"
        Me.MinDiameterZPosUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterZPosUnit_Label.Size = New System.Drawing.Size(23, 12)
        Me.MinDiameterZPosUnit_Label.TabIndex = 26
        Me.MinDiameterZPosUnit_Label.Text = "mm"
        '
        'MinDiameterZPos_Label
        '
        Me.MinDiameterZPos_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameterZPos_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameterZPos_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameterZPos_Label.Location = New System.Drawing.Point(212, 110)
        Me.MinDiameterZPos_Label.Name = "MinDiameterZPos_Label"
        Me.MinDiameterZPos_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterZPos_Label.Size = New System.Drawing.Size(66, 19)
        Me.MinDiameterZPos_Label.TabIndex = 25
        Me.MinDiameterZPos_Label.Text = "Z位置:"
        Me.MinDiameterZPos_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MinDiameterPressUnit_Label
        '
        Me.MinDiameterPressUnit_Label.AutoSize = True
        Me.MinDiameterPressUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameterPressUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameterPressUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameterPressUnit_Label.Location = New System.Drawing.Point(181, 117)
        Me.MinDiameterPressUnit_Label.Name = "MinDiameterPressUnit_Label"
        Me.MinDiameterPressUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterPressUnit_Label.Size = New System.Drawing.Size(11, 12)
        Me.MinDiameterPressUnit_Label.TabIndex = 12
        Me.MinDiameterPressUnit_Label.Text = "g"
        '
        'MinDiameterSpeedUnit_Label
        '
        Me.MinDiameterSpeedUnit_Label.AutoSize = True
        Me.MinDiameterSpeedUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameterSpeedUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameterSpeedUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameterSpeedUnit_Label.Location = New System.Drawing.Point(181, 142)
        Me.MinDiameterSpeedUnit_Label.Name = "MinDiameterSpeedUnit_Label"
        Me.MinDiameterSpeedUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterSpeedUnit_Label.Size = New System.Drawing.Size(35, 12)
        Me.MinDiameterSpeedUnit_Label.TabIndex = 13
        Me.MinDiameterSpeedUnit_Label.Text = "mm/s"
        '
        'MinDiameterBlade_Label
        '
        Me.MinDiameterBlade_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameterBlade_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameterBlade_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameterBlade_Label.Location = New System.Drawing.Point(6, 74)
        Me.MinDiameterBlade_Label.Name = "MinDiameterBlade_Label"
        Me.MinDiameterBlade_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterBlade_Label.Size = New System.Drawing.Size(82, 20)
        Me.MinDiameterBlade_Label.TabIndex = 14
        Me.MinDiameterBlade_Label.Text = "刃の種類"
        Me.MinDiameterBlade_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MinDiameterPress_Label
        '
        Me.MinDiameterPress_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameterPress_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameterPress_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameterPress_Label.Location = New System.Drawing.Point(10, 110)
        Me.MinDiameterPress_Label.Name = "MinDiameterPress_Label"
        Me.MinDiameterPress_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterPress_Label.Size = New System.Drawing.Size(78, 19)
        Me.MinDiameterPress_Label.TabIndex = 9
        Me.MinDiameterPress_Label.Text = "圧力:"
        Me.MinDiameterPress_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MinDiameterSpeed_Label
        '
        Me.MinDiameterSpeed_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameterSpeed_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameterSpeed_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameterSpeed_Label.Location = New System.Drawing.Point(38, 135)
        Me.MinDiameterSpeed_Label.Name = "MinDiameterSpeed_Label"
        Me.MinDiameterSpeed_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterSpeed_Label.Size = New System.Drawing.Size(50, 19)
        Me.MinDiameterSpeed_Label.TabIndex = 10
        Me.MinDiameterSpeed_Label.Text = "速度:"
        Me.MinDiameterSpeed_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MinDiameterTool_ComboBox
        '
        Me.MinDiameterTool_ComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.MinDiameterTool_ComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameterTool_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MinDiameterTool_ComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MinDiameterTool_ComboBox.Location = New System.Drawing.Point(94, 49)
        Me.MinDiameterTool_ComboBox.Name = "MinDiameterTool_ComboBox"
        Me.MinDiameterTool_ComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterTool_ComboBox.Size = New System.Drawing.Size(275, 20)
        Me.MinDiameterTool_ComboBox.TabIndex = 18
        '
        'MinDiameterTool_Label
        '
        Me.MinDiameterTool_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameterTool_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameterTool_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameterTool_Label.Location = New System.Drawing.Point(6, 48)
        Me.MinDiameterTool_Label.Name = "MinDiameterTool_Label"
        Me.MinDiameterTool_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterTool_Label.Size = New System.Drawing.Size(82, 20)
        Me.MinDiameterTool_Label.TabIndex = 17
        Me.MinDiameterTool_Label.Text = "ツール"
        Me.MinDiameterTool_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MinDiameterToolUnit_ComboBox
        '
        Me.MinDiameterToolUnit_ComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.MinDiameterToolUnit_ComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameterToolUnit_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MinDiameterToolUnit_ComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MinDiameterToolUnit_ComboBox.Location = New System.Drawing.Point(94, 23)
        Me.MinDiameterToolUnit_ComboBox.Name = "MinDiameterToolUnit_ComboBox"
        Me.MinDiameterToolUnit_ComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterToolUnit_ComboBox.Size = New System.Drawing.Size(275, 20)
        Me.MinDiameterToolUnit_ComboBox.TabIndex = 16
        '
        'MinDiameterToolUnit_Label
        '
        Me.MinDiameterToolUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameterToolUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameterToolUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameterToolUnit_Label.Location = New System.Drawing.Point(6, 22)
        Me.MinDiameterToolUnit_Label.Name = "MinDiameterToolUnit_Label"
        Me.MinDiameterToolUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterToolUnit_Label.Size = New System.Drawing.Size(82, 20)
        Me.MinDiameterToolUnit_Label.TabIndex = 15
        Me.MinDiameterToolUnit_Label.Text = "ユニット"
        Me.MinDiameterToolUnit_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MinArcRadius_Text
        '
        Me.MinArcRadius_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MinArcRadius_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MinArcRadius_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MinArcRadius_Text.Location = New System.Drawing.Point(313, 25)
        Me.MinArcRadius_Text.MaxLength = 0
        Me.MinArcRadius_Text.Name = "MinArcRadius_Text"
        Me.MinArcRadius_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinArcRadius_Text.Size = New System.Drawing.Size(62, 19)
        Me.MinArcRadius_Text.TabIndex = 2
        Me.MinArcRadius_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MinDiameterToolNum_Text
        '
        Me.MinDiameterToolNum_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MinDiameterToolNum_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MinDiameterToolNum_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MinDiameterToolNum_Text.Location = New System.Drawing.Point(308, 344)
        Me.MinDiameterToolNum_Text.MaxLength = 0
        Me.MinDiameterToolNum_Text.Multiline = True
        Me.MinDiameterToolNum_Text.Name = "MinDiameterToolNum_Text"
        Me.MinDiameterToolNum_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterToolNum_Text.Size = New System.Drawing.Size(33, 19)
        Me.MinDiameterToolNum_Text.TabIndex = 5
        Me.MinDiameterToolNum_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MinDiameter_Check
        '
        Me.MinDiameter_Check.AutoSize = True
        Me.MinDiameter_Check.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameter_Check.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameter_Check.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameter_Check.Location = New System.Drawing.Point(8, 0)
        Me.MinDiameter_Check.Name = "MinDiameter_Check"
        Me.MinDiameter_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameter_Check.Size = New System.Drawing.Size(96, 16)
        Me.MinDiameter_Check.TabIndex = 6
        Me.MinDiameter_Check.Text = My.Resources.Resources.str0316
        Me.MinDiameter_Check.UseVisualStyleBackColor = False
        '
        'MinDiameter_Text
        '
        Me.MinDiameter_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MinDiameter_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MinDiameter_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MinDiameter_Text.Location = New System.Drawing.Point(88, 25)
        Me.MinDiameter_Text.MaxLength = 0
        Me.MinDiameter_Text.Name = "MinDiameter_Text"
        Me.MinDiameter_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameter_Text.Size = New System.Drawing.Size(62, 19)
        Me.MinDiameter_Text.TabIndex = 1
        Me.MinDiameter_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MinArcRadiusUnit_Label
        '
        Me.MinArcRadiusUnit_Label.AutoSize = True
        Me.MinArcRadiusUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MinArcRadiusUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinArcRadiusUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinArcRadiusUnit_Label.Location = New System.Drawing.Point(381, 31)
        Me.MinArcRadiusUnit_Label.Name = "MinArcRadiusUnit_Label"
        Me.MinArcRadiusUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinArcRadiusUnit_Label.Size = New System.Drawing.Size(23, 12)
        Me.MinArcRadiusUnit_Label.TabIndex = 0
        Me.MinArcRadiusUnit_Label.Text = "mm"
        '
        'MinArcRadius_Label
        '
        Me.MinArcRadius_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MinArcRadius_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinArcRadius_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinArcRadius_Label.Location = New System.Drawing.Point(215, 25)
        Me.MinArcRadius_Label.Name = "MinArcRadius_Label"
        Me.MinArcRadius_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinArcRadius_Label.Size = New System.Drawing.Size(87, 19)
        Me.MinArcRadius_Label.TabIndex = 16
        Me.MinArcRadius_Label.Text = "最小円弧半径"
        Me.MinArcRadius_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MinDiameterToolNum_Label
        '
        Me.MinDiameterToolNum_Label.AutoSize = True
        Me.MinDiameterToolNum_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameterToolNum_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameterToolNum_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameterToolNum_Label.Location = New System.Drawing.Point(245, 347)
        Me.MinDiameterToolNum_Label.Name = "MinDiameterToolNum_Label"
        Me.MinDiameterToolNum_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterToolNum_Label.Size = New System.Drawing.Size(58, 12)
        Me.MinDiameterToolNum_Label.TabIndex = 15
        Me.MinDiameterToolNum_Label.Text = "ツール番号"
        '
        'MinDiameterUnit_Label
        '
        Me.MinDiameterUnit_Label.AutoSize = True
        Me.MinDiameterUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameterUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameterUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameterUnit_Label.Location = New System.Drawing.Point(162, 32)
        Me.MinDiameterUnit_Label.Name = "MinDiameterUnit_Label"
        Me.MinDiameterUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterUnit_Label.Size = New System.Drawing.Size(23, 12)
        Me.MinDiameterUnit_Label.TabIndex = 11
        Me.MinDiameterUnit_Label.Text = "mm"
        '
        'MinDiameterOutput_Frame
        '
        Me.MinDiameterOutput_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameterOutput_Frame.Controls.Add(Me.MinDiameterOutputCut_Label)
        Me.MinDiameterOutput_Frame.Controls.Add(Me.MinDiameterOutputPen_Label)
        Me.MinDiameterOutput_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameterOutput_Frame.Location = New System.Drawing.Point(50, 318)
        Me.MinDiameterOutput_Frame.Name = "MinDiameterOutput_Frame"
        Me.MinDiameterOutput_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.MinDiameterOutput_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterOutput_Frame.Size = New System.Drawing.Size(169, 41)
        Me.MinDiameterOutput_Frame.TabIndex = 3
        Me.MinDiameterOutput_Frame.TabStop = False
        '
        'MinDiameterOutputCut_Label
        '
        Me.MinDiameterOutputCut_Label.AutoSize = True
        Me.MinDiameterOutputCut_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameterOutputCut_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameterOutputCut_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameterOutputCut_Label.Location = New System.Drawing.Point(80, 16)
        Me.MinDiameterOutputCut_Label.Name = "MinDiameterOutputCut_Label"
        Me.MinDiameterOutputCut_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterOutputCut_Label.Size = New System.Drawing.Size(52, 16)
        Me.MinDiameterOutputCut_Label.TabIndex = 1
        Me.MinDiameterOutputCut_Label.TabStop = True
        Me.MinDiameterOutputCut_Label.Text = "けがき"
        Me.MinDiameterOutputCut_Label.UseVisualStyleBackColor = False
        '
        'MinDiameterOutputPen_Label
        '
        Me.MinDiameterOutputPen_Label.AutoSize = True
        Me.MinDiameterOutputPen_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameterOutputPen_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameterOutputPen_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameterOutputPen_Label.Location = New System.Drawing.Point(8, 16)
        Me.MinDiameterOutputPen_Label.Name = "MinDiameterOutputPen_Label"
        Me.MinDiameterOutputPen_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameterOutputPen_Label.Size = New System.Drawing.Size(42, 16)
        Me.MinDiameterOutputPen_Label.TabIndex = 0
        Me.MinDiameterOutputPen_Label.TabStop = True
        Me.MinDiameterOutputPen_Label.Text = "ペン"
        Me.MinDiameterOutputPen_Label.UseVisualStyleBackColor = False
        '
        'MinDiameter_Label
        '
        Me.MinDiameter_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MinDiameter_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MinDiameter_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MinDiameter_Label.Location = New System.Drawing.Point(6, 25)
        Me.MinDiameter_Label.Name = "MinDiameter_Label"
        Me.MinDiameter_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameter_Label.Size = New System.Drawing.Size(76, 19)
        Me.MinDiameter_Label.TabIndex = 8
        Me.MinDiameter_Label.Text = "最小直径"
        Me.MinDiameter_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CircleThetaCorrectFrame
        '
        Me.CircleThetaCorrectFrame.BackColor = System.Drawing.SystemColors.Control
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead3Text7)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead3Text6)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead3Text5)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead3Text4)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead3Text3)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead3Text2)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead3Text1)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectHead3Label)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrect_Check)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead2Text7)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead2Text6)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead2Text5)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead2Text4)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead2Text3)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead2Text2)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead2Text1)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead1Text7)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead1Text6)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead1Text5)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead1Text4)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead1Text3)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead1Text2)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSitaHead1Text1)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectHead2Label)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectHead1Label)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSita7Label)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSita6Label)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSita5Label)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSita4Label)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSita3Label)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSita2Label)
        Me.CircleThetaCorrectFrame.Controls.Add(Me.CircleThetaCorrectSita1Label)
        Me.CircleThetaCorrectFrame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CircleThetaCorrectFrame.Location = New System.Drawing.Point(443, 6)
        Me.CircleThetaCorrectFrame.Name = "CircleThetaCorrectFrame"
        Me.CircleThetaCorrectFrame.Padding = New System.Windows.Forms.Padding(0)
        Me.CircleThetaCorrectFrame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CircleThetaCorrectFrame.Size = New System.Drawing.Size(377, 302)
        Me.CircleThetaCorrectFrame.TabIndex = 4
        Me.CircleThetaCorrectFrame.TabStop = False
        '
        'CircleThetaCorrectSitaHead3Text7
        '
        Me.CircleThetaCorrectSitaHead3Text7.BackColor = System.Drawing.SystemColors.Window
        Me.CircleThetaCorrectSitaHead3Text7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CircleThetaCorrectSitaHead3Text7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CircleThetaCorrectSitaHead3Text7.Location = New System.Drawing.Point(283, 271)
        Me.CircleThetaCorrectSitaHead3Text7.MaxLength = 0
        Me.CircleThetaCorrectSitaHead3Text7.Name = "CircleThetaCorrectSitaHead3Text7"
        Me.CircleThetaCorrectSitaHead3Text7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CircleThetaCorrectSitaHead3Text7.Size = New System.Drawing.Size(67, 19)
        Me.CircleThetaCorrectSitaHead3Text7.TabIndex = 55
        Me.CircleThetaCorrectSitaHead3Text7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CircleThetaCorrectSitaHead3Text6
        '
        Me.CircleThetaCorrectSitaHead3Text6.BackColor = System.Drawing.SystemColors.Window
        Me.CircleThetaCorrectSitaHead3Text6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CircleThetaCorrectSitaHead3Text6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CircleThetaCorrectSitaHead3Text6.Location = New System.Drawing.Point(283, 237)
        Me.CircleThetaCorrectSitaHead3Text6.MaxLength = 0
        Me.CircleThetaCorrectSitaHead3Text6.Name = "CircleThetaCorrectSitaHead3Text6"
        Me.CircleThetaCorrectSitaHead3Text6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CircleThetaCorrectSitaHead3Text6.Size = New System.Drawing.Size(67, 19)
        Me.CircleThetaCorrectSitaHead3Text6.TabIndex = 54
        Me.CircleThetaCorrectSitaHead3Text6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CircleThetaCorrectSitaHead3Text5
        '
        Me.CircleThetaCorrectSitaHead3Text5.BackColor = System.Drawing.SystemColors.Window
        Me.CircleThetaCorrectSitaHead3Text5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CircleThetaCorrectSitaHead3Text5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CircleThetaCorrectSitaHead3Text5.Location = New System.Drawing.Point(283, 202)
        Me.CircleThetaCorrectSitaHead3Text5.MaxLength = 0
        Me.CircleThetaCorrectSitaHead3Text5.Name = "CircleThetaCorrectSitaHead3Text5"
        Me.CircleThetaCorrectSitaHead3Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CircleThetaCorrectSitaHead3Text5.Size = New System.Drawing.Size(67, 19)
        Me.CircleThetaCorrectSitaHead3Text5.TabIndex = 53
        Me.CircleThetaCorrectSitaHead3Text5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CircleThetaCorrectSitaHead3Text4
        '
        Me.CircleThetaCorrectSitaHead3Text4.BackColor = System.Drawing.SystemColors.Window
        Me.CircleThetaCorrectSitaHead3Text4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CircleThetaCorrectSitaHead3Text4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CircleThetaCorrectSitaHead3Text4.Location = New System.Drawing.Point(283, 167)
        Me.CircleThetaCorrectSitaHead3Text4.MaxLength = 0
        Me.CircleThetaCorrectSitaHead3Text4.Name = "CircleThetaCorrectSitaHead3Text4"
        Me.CircleThetaCorrectSitaHead3Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CircleThetaCorrectSitaHead3Text4.Size = New System.Drawing.Size(67, 19)
        Me.CircleThetaCorrectSitaHead3Text4.TabIndex = 52
        Me.CircleThetaCorrectSitaHead3Text4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CircleThetaCorrectSitaHead3Text3
        '
        Me.CircleThetaCorrectSitaHead3Text3.BackColor = System.Drawing.SystemColors.Window
        Me.CircleThetaCorrectSitaHead3Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CircleThetaCorrectSitaHead3Text3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CircleThetaCorrectSitaHead3Text3.Location = New System.Drawing.Point(283, 132)
        Me.CircleThetaCorrectSitaHead3Text3.MaxLength = 0
        Me.CircleThetaCorrectSitaHead3Text3.Name = "CircleThetaCorrectSitaHead3Text3"
        Me.CircleThetaCorrectSitaHead3Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CircleThetaCorrectSitaHead3Text3.Size = New System.Drawing.Size(67, 19)
        Me.CircleThetaCorrectSitaHead3Text3.TabIndex = 51
        Me.CircleThetaCorrectSitaHead3Text3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'CircleThetaCorrectSitaHead3Text2
        '
        Me.CircleThetaCorrectSitaHead3Text2.BackColor = System.Drawing.SystemColors.Window
        Me.CircleThetaCorrectSitaHead3Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CircleThetaCorrectSitaHead3Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CircleThetaCorrectSitaHead3Text2.Location = New System.Drawing.Point(283, 97)
    End Sub
#End Region
End Class

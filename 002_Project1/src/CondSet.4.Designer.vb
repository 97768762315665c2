Partial Class CondSet
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Me.MillingJointNum_Text.Name = "MillingJointNum_Text"
        Me.MillingJointNum_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MillingJointNum_Text.Size = New System.Drawing.Size(73, 19)
        Me.MillingJointNum_Text.TabIndex = 3
        Me.MillingJointNum_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MillingJointLongUnit_Label
        '
        Me.MillingJointLongUnit_Label.AutoSize = True
        Me.MillingJointLongUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MillingJointLongUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MillingJointLongUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MillingJointLongUnit_Label.Location = New System.Drawing.Point(227, 100)
        Me.MillingJointLongUnit_Label.Name = "MillingJointLongUnit_Label"
        Me.MillingJointLongUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MillingJointLongUnit_Label.Size = New System.Drawing.Size(23, 12)
        Me.MillingJointLongUnit_Label.TabIndex = 59
        Me.MillingJointLongUnit_Label.Text = "mm"
        '
        'MillingJointLong_Label
        '
        Me.MillingJointLong_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MillingJointLong_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MillingJointLong_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MillingJointLong_Label.Location = New System.Drawing.Point(39, 93)
        Me.MillingJointLong_Label.Name = "MillingJointLong_Label"
        Me.MillingJointLong_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MillingJointLong_Label.Size = New System.Drawing.Size(82, 19)
        Me.MillingJointLong_Label.TabIndex = 58
        Me.MillingJointLong_Label.Text = "ジョイント長"
        Me.MillingJointLong_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MillingAdStEnd_Frame
        '
        Me.MillingAdStEnd_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.MillingAdStEnd_Frame.Controls.Add(Me.MillingAdStEnd_PictureBox)
        Me.MillingAdStEnd_Frame.Controls.Add(Me.MillingAdStEnd_Check)
        Me.MillingAdStEnd_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MillingAdStEnd_Frame.Location = New System.Drawing.Point(7, 158)
        Me.MillingAdStEnd_Frame.Name = "MillingAdStEnd_Frame"
        Me.MillingAdStEnd_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.MillingAdStEnd_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MillingAdStEnd_Frame.Size = New System.Drawing.Size(195, 161)
        Me.MillingAdStEnd_Frame.TabIndex = 63
        Me.MillingAdStEnd_Frame.TabStop = False
        '
        'MillingAdStEnd_PictureBox
        '
        Me.MillingAdStEnd_PictureBox.Image = My.Resources.Resources.ミーリング_スタートエンド補正_改
        Me.MillingAdStEnd_PictureBox.Location = New System.Drawing.Point(23, 24)
        Me.MillingAdStEnd_PictureBox.Name = "MillingAdStEnd_PictureBox"
        Me.MillingAdStEnd_PictureBox.Size = New System.Drawing.Size(145, 127)
        Me.MillingAdStEnd_PictureBox.TabIndex = 59
        Me.MillingAdStEnd_PictureBox.TabStop = False
        '
        'MillingAdStEnd_Check
        '
        Me.MillingAdStEnd_Check.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MillingAdStEnd_Check.AutoSize = True
        Me.MillingAdStEnd_Check.BackColor = System.Drawing.SystemColors.Control
        Me.MillingAdStEnd_Check.Cursor = System.Windows.Forms.Cursors.Default
        Me.MillingAdStEnd_Check.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MillingAdStEnd_Check.Location = New System.Drawing.Point(8, -1)
        Me.MillingAdStEnd_Check.Name = "MillingAdStEnd_Check"
        Me.MillingAdStEnd_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MillingAdStEnd_Check.Size = New System.Drawing.Size(116, 16)
        Me.MillingAdStEnd_Check.TabIndex = 1
        Me.MillingAdStEnd_Check.Text = "スタート/エンド補正"
        Me.MillingAdStEnd_Check.UseVisualStyleBackColor = False
        '
        'MillingUseOut_Frame
        '
        Me.MillingUseOut_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.MillingUseOut_Frame.Controls.Add(Me.MillingUseOutNoteON_PictureBox)
        Me.MillingUseOut_Frame.Controls.Add(Me.MillingUseOutNoteON_Label)
        Me.MillingUseOut_Frame.Controls.Add(Me.MillingUseOutNoteOFF_PictureBox)
        Me.MillingUseOut_Frame.Controls.Add(Me.MillingUseOutNoteOFF_Label)
        Me.MillingUseOut_Frame.Controls.Add(Me.MillingUseOutNote_Label)
        Me.MillingUseOut_Frame.Controls.Add(Me.MillingUseOut_Check)
        Me.MillingUseOut_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MillingUseOut_Frame.Location = New System.Drawing.Point(6, 6)
        Me.MillingUseOut_Frame.Name = "MillingUseOut_Frame"
        Me.MillingUseOut_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.MillingUseOut_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MillingUseOut_Frame.Size = New System.Drawing.Size(396, 149)
        Me.MillingUseOut_Frame.TabIndex = 5
        Me.MillingUseOut_Frame.TabStop = False
        '
        'MillingUseOutNoteON_PictureBox
        '
        Me.MillingUseOutNoteON_PictureBox.Image = My.Resources.Resources.CondSetDialog_MillingUseOutNoteON
        Me.MillingUseOutNoteON_PictureBox.Location = New System.Drawing.Point(218, 63)
        Me.MillingUseOutNoteON_PictureBox.Name = "MillingUseOutNoteON_PictureBox"
        Me.MillingUseOutNoteON_PictureBox.Size = New System.Drawing.Size(130, 80)
        Me.MillingUseOutNoteON_PictureBox.TabIndex = 60
        Me.MillingUseOutNoteON_PictureBox.TabStop = False
        '
        'MillingUseOutNoteON_Label
        '
        Me.MillingUseOutNoteON_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MillingUseOutNoteON_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MillingUseOutNoteON_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MillingUseOutNoteON_Label.Location = New System.Drawing.Point(216, 49)
        Me.MillingUseOutNoteON_Label.Name = "MillingUseOutNoteON_Label"
        Me.MillingUseOutNoteON_Label.Size = New System.Drawing.Size(130, 15)
        Me.MillingUseOutNoteON_Label.TabIndex = 59
        Me.MillingUseOutNoteON_Label.Text = "チェックON"
        Me.MillingUseOutNoteON_Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MillingUseOutNoteOFF_PictureBox
        '
        Me.MillingUseOutNoteOFF_PictureBox.Image = My.Resources.Resources.CondSetDialog_MillingUseOutNoteOFF
        Me.MillingUseOutNoteOFF_PictureBox.Location = New System.Drawing.Point(25, 63)
        Me.MillingUseOutNoteOFF_PictureBox.Name = "MillingUseOutNoteOFF_PictureBox"
        Me.MillingUseOutNoteOFF_PictureBox.Size = New System.Drawing.Size(130, 80)
        Me.MillingUseOutNoteOFF_PictureBox.TabIndex = 58
        Me.MillingUseOutNoteOFF_PictureBox.TabStop = False
        '
        'MillingUseOutNoteOFF_Label
        '
        Me.MillingUseOutNoteOFF_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MillingUseOutNoteOFF_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MillingUseOutNoteOFF_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MillingUseOutNoteOFF_Label.Location = New System.Drawing.Point(25, 49)
        Me.MillingUseOutNoteOFF_Label.Name = "MillingUseOutNoteOFF_Label"
        Me.MillingUseOutNoteOFF_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MillingUseOutNoteOFF_Label.Size = New System.Drawing.Size(130, 15)
        Me.MillingUseOutNoteOFF_Label.TabIndex = 57
        Me.MillingUseOutNoteOFF_Label.Text = "チェックOFF"
        Me.MillingUseOutNoteOFF_Label.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'MillingUseOutNote_Label
        '
        Me.MillingUseOutNote_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MillingUseOutNote_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MillingUseOutNote_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MillingUseOutNote_Label.Location = New System.Drawing.Point(25, 26)
        Me.MillingUseOutNote_Label.Name = "MillingUseOutNote_Label"
        Me.MillingUseOutNote_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MillingUseOutNote_Label.Size = New System.Drawing.Size(317, 17)
        Me.MillingUseOutNote_Label.TabIndex = 56
        Me.MillingUseOutNote_Label.Text = "製品として残す部分を切り替えます"
        '
        'MillingUseOut_Check
        '
        Me.MillingUseOut_Check.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.MillingUseOut_Check.AutoSize = True
        Me.MillingUseOut_Check.BackColor = System.Drawing.SystemColors.Control
        Me.MillingUseOut_Check.Cursor = System.Windows.Forms.Cursors.Default
        Me.MillingUseOut_Check.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MillingUseOut_Check.Location = New System.Drawing.Point(10, 1)
        Me.MillingUseOut_Check.Name = "MillingUseOut_Check"
        Me.MillingUseOut_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MillingUseOut_Check.Size = New System.Drawing.Size(109, 16)
        Me.MillingUseOut_Check.TabIndex = 0
        Me.MillingUseOut_Check.Text = "外側を製品にする"
        Me.MillingUseOut_Check.UseVisualStyleBackColor = False
        '
        'TabPage_VCut
        '
        Me.TabPage_VCut.Controls.Add(Me.VCutThetaSetting_Frame)
        Me.TabPage_VCut.Controls.Add(Me.VCutPos_Frame)
        Me.TabPage_VCut.Controls.Add(Me.VCutDoubleCutSetting_Frame)
        Me.TabPage_VCut.Controls.Add(Me.VCutTriple_Frame)
        Me.TabPage_VCut.Controls.Add(Me.VCutSingleCutSetting_Frame)
        Me.TabPage_VCut.Location = New System.Drawing.Point(4, 22)
        Me.TabPage_VCut.Name = "TabPage_VCut"
        Me.TabPage_VCut.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage_VCut.Size = New System.Drawing.Size(826, 486)
        Me.TabPage_VCut.TabIndex = 3
        Me.TabPage_VCut.Text = "TabPage_VCut"
        Me.TabPage_VCut.UseVisualStyleBackColor = True
        '
        'VCutThetaSetting_Frame
        '
        Me.VCutThetaSetting_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.VCutThetaSetting_Frame.Controls.Add(Me.VCutThetaSetting_PictureBox)
        Me.VCutThetaSetting_Frame.Controls.Add(Me.VCutTheta_Text)
        Me.VCutThetaSetting_Frame.Controls.Add(Me.VCutTheta_Label)
        Me.VCutThetaSetting_Frame.Controls.Add(Me.VCutThetaUnit_Label)
        Me.VCutThetaSetting_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutThetaSetting_Frame.Location = New System.Drawing.Point(412, 186)
        Me.VCutThetaSetting_Frame.Name = "VCutThetaSetting_Frame"
        Me.VCutThetaSetting_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.VCutThetaSetting_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutThetaSetting_Frame.Size = New System.Drawing.Size(400, 128)
        Me.VCutThetaSetting_Frame.TabIndex = 67
        Me.VCutThetaSetting_Frame.TabStop = False
        '
        'VCutThetaSetting_PictureBox
        '
        Me.VCutThetaSetting_PictureBox.Image = My.Resources.Resources.Vカット_シータ補正
        Me.VCutThetaSetting_PictureBox.Location = New System.Drawing.Point(19, 15)
        Me.VCutThetaSetting_PictureBox.Name = "VCutThetaSetting_PictureBox"
        Me.VCutThetaSetting_PictureBox.Size = New System.Drawing.Size(186, 63)
        Me.VCutThetaSetting_PictureBox.TabIndex = 66
        Me.VCutThetaSetting_PictureBox.TabStop = False
        '
        'VCutTheta_Text
        '
        Me.VCutTheta_Text.BackColor = System.Drawing.SystemColors.Window
        Me.VCutTheta_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.VCutTheta_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.VCutTheta_Text.Location = New System.Drawing.Point(211, 89)
        Me.VCutTheta_Text.MaxLength = 0
        Me.VCutTheta_Text.Name = "VCutTheta_Text"
        Me.VCutTheta_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutTheta_Text.Size = New System.Drawing.Size(73, 19)
        Me.VCutTheta_Text.TabIndex = 63
        Me.VCutTheta_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'VCutTheta_Label
        '
        Me.VCutTheta_Label.BackColor = System.Drawing.SystemColors.Control
        Me.VCutTheta_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutTheta_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutTheta_Label.Location = New System.Drawing.Point(51, 89)
        Me.VCutTheta_Label.Name = "VCutTheta_Label"
        Me.VCutTheta_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutTheta_Label.Size = New System.Drawing.Size(154, 19)
        Me.VCutTheta_Label.TabIndex = 64
        Me.VCutTheta_Label.Text = "θ補正"
        Me.VCutTheta_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VCutThetaUnit_Label
        '
        Me.VCutThetaUnit_Label.AutoSize = True
        Me.VCutThetaUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.VCutThetaUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutThetaUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutThetaUnit_Label.Location = New System.Drawing.Point(285, 96)
        Me.VCutThetaUnit_Label.Name = "VCutThetaUnit_Label"
        Me.VCutThetaUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutThetaUnit_Label.Size = New System.Drawing.Size(17, 12)
        Me.VCutThetaUnit_Label.TabIndex = 65
        Me.VCutThetaUnit_Label.Text = "°"
        '
        'VCutPos_Frame
        '
        Me.VCutPos_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.VCutPos_Frame.Controls.Add(Me.VCutPosNote_Label)
        Me.VCutPos_Frame.Controls.Add(Me.VCutPos_PictureBox)
        Me.VCutPos_Frame.Controls.Add(Me.VCutPos_Label)
        Me.VCutPos_Frame.Controls.Add(Me.VCutPosL_Option)
        Me.VCutPos_Frame.Controls.Add(Me.VCutPosR_Option)
        Me.VCutPos_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutPos_Frame.Location = New System.Drawing.Point(412, 380)
        Me.VCutPos_Frame.Name = "VCutPos_Frame"
        Me.VCutPos_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.VCutPos_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutPos_Frame.Size = New System.Drawing.Size(400, 100)
        Me.VCutPos_Frame.TabIndex = 5
        Me.VCutPos_Frame.TabStop = False
        Me.VCutPos_Frame.Visible = False
        '
        'VCutPosNote_Label
        '
        Me.VCutPosNote_Label.BackColor = System.Drawing.SystemColors.Control
        Me.VCutPosNote_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutPosNote_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutPosNote_Label.Location = New System.Drawing.Point(32, 53)
        Me.VCutPosNote_Label.Name = "VCutPosNote_Label"
        Me.VCutPosNote_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutPosNote_Label.Size = New System.Drawing.Size(358, 34)
        Me.VCutPosNote_Label.TabIndex = 63
        Me.VCutPosNote_Label.Text = "カット方向に対して、カッター位置で指定された方向から刃を入れます"
        '
        'VCutPos_PictureBox
        '
        Me.VCutPos_PictureBox.Image = My.Resources.Resources.CondSetDialog_VCutPos
        Me.VCutPos_PictureBox.Location = New System.Drawing.Point(34, 74)
        Me.VCutPos_PictureBox.Name = "VCutPos_PictureBox"
        Me.VCutPos_PictureBox.Size = New System.Drawing.Size(81, 30)
        Me.VCutPos_PictureBox.TabIndex = 62
        Me.VCutPos_PictureBox.TabStop = False
        '
        'VCutPos_Label
        '
        Me.VCutPos_Label.BackColor = System.Drawing.SystemColors.Control
        Me.VCutPos_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutPos_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutPos_Label.Location = New System.Drawing.Point(14, 12)
        Me.VCutPos_Label.Name = "VCutPos_Label"
        Me.VCutPos_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutPos_Label.Size = New System.Drawing.Size(222, 19)
        Me.VCutPos_Label.TabIndex = 61
        Me.VCutPos_Label.Text = "カッター位置"
        Me.VCutPos_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VCutPosL_Option
        '
        Me.VCutPosL_Option.AutoSize = True
        Me.VCutPosL_Option.BackColor = System.Drawing.SystemColors.Control
        Me.VCutPosL_Option.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutPosL_Option.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutPosL_Option.Location = New System.Drawing.Point(40, 34)
        Me.VCutPosL_Option.Name = "VCutPosL_Option"
        Me.VCutPosL_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutPosL_Option.Size = New System.Drawing.Size(47, 16)
        Me.VCutPosL_Option.TabIndex = 1
        Me.VCutPosL_Option.TabStop = True
        Me.VCutPosL_Option.Text = "左側"
        Me.VCutPosL_Option.UseVisualStyleBackColor = False
        '
        'VCutPosR_Option
        '
        Me.VCutPosR_Option.AutoSize = True
        Me.VCutPosR_Option.BackColor = System.Drawing.SystemColors.Control
        Me.VCutPosR_Option.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutPosR_Option.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutPosR_Option.Location = New System.Drawing.Point(98, 34)
        Me.VCutPosR_Option.Name = "VCutPosR_Option"
        Me.VCutPosR_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutPosR_Option.Size = New System.Drawing.Size(47, 16)
        Me.VCutPosR_Option.TabIndex = 0
        Me.VCutPosR_Option.TabStop = True
        Me.VCutPosR_Option.Text = "右側"
        Me.VCutPosR_Option.UseVisualStyleBackColor = False
        '
        'VCutDoubleCutSetting_Frame
        '
        Me.VCutDoubleCutSetting_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.VCutDoubleCutSetting_Frame.Controls.Add(Me.Label4)
        Me.VCutDoubleCutSetting_Frame.Controls.Add(Me.Label5)
        Me.VCutDoubleCutSetting_Frame.Controls.Add(Me.VCutDoubleSetting_Minus_PictureBox)
        Me.VCutDoubleCutSetting_Frame.Controls.Add(Me.VCutFoldDouble_Auto_Radio)
        Me.VCutDoubleCutSetting_Frame.Controls.Add(Me.VCutFoldDouble_Manual_Radio)
        Me.VCutDoubleCutSetting_Frame.Controls.Add(Me.VCutDoubleCutSettingB_Label)
        Me.VCutDoubleCutSetting_Frame.Controls.Add(Me.VCutDoubleCutSettingA_Label)
        Me.VCutDoubleCutSetting_Frame.Controls.Add(Me.VCutDoubleSetting_Plus_PictureBox)
        Me.VCutDoubleCutSetting_Frame.Controls.Add(Me.VCutFoldW_Text)
        Me.VCutDoubleCutSetting_Frame.Controls.Add(Me.VCutFoldW_Label)
        Me.VCutDoubleCutSetting_Frame.Controls.Add(Me.VCutFoldWUnit_Label)
        Me.VCutDoubleCutSetting_Frame.Controls.Add(Me.VCutZUncutDouble_Text)
        Me.VCutDoubleCutSetting_Frame.Controls.Add(Me.VCutZUncutDouble_Label)
        Me.VCutDoubleCutSetting_Frame.Controls.Add(Me.VCutZUncutDoubleUnit_Label)
        Me.VCutDoubleCutSetting_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutDoubleCutSetting_Frame.Location = New System.Drawing.Point(6, 245)
        Me.VCutDoubleCutSetting_Frame.Name = "VCutDoubleCutSetting_Frame"
        Me.VCutDoubleCutSetting_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.VCutDoubleCutSetting_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutDoubleCutSetting_Frame.Size = New System.Drawing.Size(400, 235)
        Me.VCutDoubleCutSetting_Frame.TabIndex = 66
        Me.VCutDoubleCutSetting_Frame.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(269, 121)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(39, 12)
        Me.Label4.TabIndex = 77
        Me.Label4.Text = "(a) < 0"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(79, 121)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(39, 12)
        Me.Label5.TabIndex = 76
        Me.Label5.Text = "(a) > 0"
        '
        'VCutDoubleSetting_Minus_PictureBox
        '
        Me.VCutDoubleSetting_Minus_PictureBox.Image = My.Resources.Resources.Vカット_ダブル_マイナス
        Me.VCutDoubleSetting_Minus_PictureBox.Location = New System.Drawing.Point(210, 15)
        Me.VCutDoubleSetting_Minus_PictureBox.Name = "VCutDoubleSetting_Minus_PictureBox"
        Me.VCutDoubleSetting_Minus_PictureBox.Size = New System.Drawing.Size(174, 101)
        Me.VCutDoubleSetting_Minus_PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.VCutDoubleSetting_Minus_PictureBox.TabIndex = 75
        Me.VCutDoubleSetting_Minus_PictureBox.TabStop = False
        '
        'VCutFoldDouble_Auto_Radio
        '
        Me.VCutFoldDouble_Auto_Radio.AutoSize = True
        Me.VCutFoldDouble_Auto_Radio.BackColor = System.Drawing.SystemColors.Control
        Me.VCutFoldDouble_Auto_Radio.Checked = True
        Me.VCutFoldDouble_Auto_Radio.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutFoldDouble_Auto_Radio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutFoldDouble_Auto_Radio.Location = New System.Drawing.Point(194, 184)
        Me.VCutFoldDouble_Auto_Radio.Name = "VCutFoldDouble_Auto_Radio"
        Me.VCutFoldDouble_Auto_Radio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutFoldDouble_Auto_Radio.Size = New System.Drawing.Size(47, 16)
        Me.VCutFoldDouble_Auto_Radio.TabIndex = 73
        Me.VCutFoldDouble_Auto_Radio.TabStop = True
        Me.VCutFoldDouble_Auto_Radio.Text = "自動"
        Me.VCutFoldDouble_Auto_Radio.UseVisualStyleBackColor = False
        '
        'VCutFoldDouble_Manual_Radio
        '
        Me.VCutFoldDouble_Manual_Radio.AutoSize = True
        Me.VCutFoldDouble_Manual_Radio.BackColor = System.Drawing.SystemColors.Control
        Me.VCutFoldDouble_Manual_Radio.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutFoldDouble_Manual_Radio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutFoldDouble_Manual_Radio.Location = New System.Drawing.Point(194, 203)
        Me.VCutFoldDouble_Manual_Radio.Name = "VCutFoldDouble_Manual_Radio"
        Me.VCutFoldDouble_Manual_Radio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutFoldDouble_Manual_Radio.Size = New System.Drawing.Size(47, 16)
        Me.VCutFoldDouble_Manual_Radio.TabIndex = 74
        Me.VCutFoldDouble_Manual_Radio.Text = "手動"
        Me.VCutFoldDouble_Manual_Radio.UseVisualStyleBackColor = False
        '
        'VCutDoubleCutSettingB_Label
        '
        Me.VCutDoubleCutSettingB_Label.AutoSize = True
        Me.VCutDoubleCutSettingB_Label.BackColor = System.Drawing.SystemColors.Control
        Me.VCutDoubleCutSettingB_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutDoubleCutSettingB_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutDoubleCutSettingB_Label.Location = New System.Drawing.Point(17, 186)
        Me.VCutDoubleCutSettingB_Label.Name = "VCutDoubleCutSettingB_Label"
        Me.VCutDoubleCutSettingB_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutDoubleCutSettingB_Label.Size = New System.Drawing.Size(19, 12)
        Me.VCutDoubleCutSettingB_Label.TabIndex = 72
        Me.VCutDoubleCutSettingB_Label.Text = "(b)"
        '
        'VCutDoubleCutSettingA_Label
        '
        Me.VCutDoubleCutSettingA_Label.AutoSize = True
        Me.VCutDoubleCutSettingA_Label.BackColor = System.Drawing.SystemColors.Control
        Me.VCutDoubleCutSettingA_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutDoubleCutSettingA_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutDoubleCutSettingA_Label.Location = New System.Drawing.Point(17, 159)
        Me.VCutDoubleCutSettingA_Label.Name = "VCutDoubleCutSettingA_Label"
        Me.VCutDoubleCutSettingA_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutDoubleCutSettingA_Label.Size = New System.Drawing.Size(19, 12)
        Me.VCutDoubleCutSettingA_Label.TabIndex = 71
        Me.VCutDoubleCutSettingA_Label.Text = "(a)"
        '
        'VCutDoubleSetting_Plus_PictureBox
        '
        Me.VCutDoubleSetting_Plus_PictureBox.Image = My.Resources.Resources.Vカット_ダブル_プラス
        Me.VCutDoubleSetting_Plus_PictureBox.Location = New System.Drawing.Point(19, 15)
        Me.VCutDoubleSetting_Plus_PictureBox.Name = "VCutDoubleSetting_Plus_PictureBox"
        Me.VCutDoubleSetting_Plus_PictureBox.Size = New System.Drawing.Size(185, 101)
        Me.VCutDoubleSetting_Plus_PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.VCutDoubleSetting_Plus_PictureBox.TabIndex = 66
        Me.VCutDoubleSetting_Plus_PictureBox.TabStop = False
        '
        'VCutFoldW_Text
        '
        Me.VCutFoldW_Text.BackColor = System.Drawing.SystemColors.Window
        Me.VCutFoldW_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.VCutFoldW_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.VCutFoldW_Text.Location = New System.Drawing.Point(260, 202)
        Me.VCutFoldW_Text.MaxLength = 0
        Me.VCutFoldW_Text.Name = "VCutFoldW_Text"
        Me.VCutFoldW_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutFoldW_Text.Size = New System.Drawing.Size(73, 19)
        Me.VCutFoldW_Text.TabIndex = 5
        Me.VCutFoldW_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'VCutFoldW_Label
        '
        Me.VCutFoldW_Label.BackColor = System.Drawing.SystemColors.Control
        Me.VCutFoldW_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutFoldW_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutFoldW_Label.Location = New System.Drawing.Point(35, 183)
        Me.VCutFoldW_Label.Name = "VCutFoldW_Label"
        Me.VCutFoldW_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutFoldW_Label.Size = New System.Drawing.Size(154, 19)
        Me.VCutFoldW_Label.TabIndex = 61
        Me.VCutFoldW_Label.Text = "折り幅補正値"
        Me.VCutFoldW_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VCutFoldWUnit_Label
        '
        Me.VCutFoldWUnit_Label.AutoSize = True
        Me.VCutFoldWUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.VCutFoldWUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutFoldWUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutFoldWUnit_Label.Location = New System.Drawing.Point(334, 205)
        Me.VCutFoldWUnit_Label.Name = "VCutFoldWUnit_Label"
        Me.VCutFoldWUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutFoldWUnit_Label.Size = New System.Drawing.Size(23, 12)
        Me.VCutFoldWUnit_Label.TabIndex = 62
        Me.VCutFoldWUnit_Label.Text = "mm"
        '
        'VCutZUncutDouble_Text
        '
        Me.VCutZUncutDouble_Text.BackColor = System.Drawing.SystemColors.Window
        Me.VCutZUncutDouble_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.VCutZUncutDouble_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.VCutZUncutDouble_Text.Location = New System.Drawing.Point(195, 151)
        Me.VCutZUncutDouble_Text.MaxLength = 0
        Me.VCutZUncutDouble_Text.Name = "VCutZUncutDouble_Text"
        Me.VCutZUncutDouble_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutZUncutDouble_Text.Size = New System.Drawing.Size(73, 19)
        Me.VCutZUncutDouble_Text.TabIndex = 63
        Me.VCutZUncutDouble_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'VCutZUncutDouble_Label
        '
        Me.VCutZUncutDouble_Label.BackColor = System.Drawing.SystemColors.Control
        Me.VCutZUncutDouble_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutZUncutDouble_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutZUncutDouble_Label.Location = New System.Drawing.Point(35, 156)
        Me.VCutZUncutDouble_Label.Name = "VCutZUncutDouble_Label"
        Me.VCutZUncutDouble_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutZUncutDouble_Label.Size = New System.Drawing.Size(154, 19)
        Me.VCutZUncutDouble_Label.TabIndex = 64
        Me.VCutZUncutDouble_Label.Text = "Z残し量(ダブル)"
        Me.VCutZUncutDouble_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VCutZUncutDoubleUnit_Label
        '
        Me.VCutZUncutDoubleUnit_Label.AutoSize = True
        Me.VCutZUncutDoubleUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.VCutZUncutDoubleUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutZUncutDoubleUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutZUncutDoubleUnit_Label.Location = New System.Drawing.Point(269, 158)
        Me.VCutZUncutDoubleUnit_Label.Name = "VCutZUncutDoubleUnit_Label"
        Me.VCutZUncutDoubleUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutZUncutDoubleUnit_Label.Size = New System.Drawing.Size(23, 12)
        Me.VCutZUncutDoubleUnit_Label.TabIndex = 65
        Me.VCutZUncutDoubleUnit_Label.Text = "mm"
        '
        'VCutTriple_Frame
        '
        Me.VCutTriple_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.VCutTriple_Frame.Controls.Add(Me.VCutTripleCheck)
        Me.VCutTriple_Frame.Controls.Add(Me.VCutTripleNote_Label)
        Me.VCutTriple_Frame.Controls.Add(Me.VCutTriple_PictureBox)
        Me.VCutTriple_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutTriple_Frame.Location = New System.Drawing.Point(412, 6)
        Me.VCutTriple_Frame.Name = "VCutTriple_Frame"
        Me.VCutTriple_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.VCutTriple_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutTriple_Frame.Size = New System.Drawing.Size(400, 174)
        Me.VCutTriple_Frame.TabIndex = 65
        Me.VCutTriple_Frame.TabStop = False
        '
        'VCutTripleCheck
        '
        Me.VCutTripleCheck.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.VCutTripleCheck.AutoSize = True
        Me.VCutTripleCheck.BackColor = System.Drawing.SystemColors.Control
        Me.VCutTripleCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutTripleCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutTripleCheck.Location = New System.Drawing.Point(3, 1)
        Me.VCutTripleCheck.Name = "VCutTripleCheck"
        Me.VCutTripleCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutTripleCheck.Size = New System.Drawing.Size(101, 16)
        Me.VCutTripleCheck.TabIndex = 2
        Me.VCutTripleCheck.Text = "トリプルカットする"
        Me.VCutTripleCheck.UseVisualStyleBackColor = False
        '
        'VCutTripleNote_Label
        '
        Me.VCutTripleNote_Label.BackColor = System.Drawing.SystemColors.Control
        Me.VCutTripleNote_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutTripleNote_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutTripleNote_Label.Location = New System.Drawing.Point(23, 25)
        Me.VCutTripleNote_Label.Name = "VCutTripleNote_Label"
        Me.VCutTripleNote_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutTripleNote_Label.Size = New System.Drawing.Size(367, 34)
        Me.VCutTripleNote_Label.TabIndex = 66
        Me.VCutTripleNote_Label.Text = "ダブルカットに設定されている直線を、トリプルカットで出力します"
        '
        'VCutTriple_PictureBox
        '
        Me.VCutTriple_PictureBox.Image = My.Resources.Resources.CondSetDialog_VCutTriple
        Me.VCutTriple_PictureBox.Location = New System.Drawing.Point(25, 65)
        Me.VCutTriple_PictureBox.Name = "VCutTriple_PictureBox"
        Me.VCutTriple_PictureBox.Size = New System.Drawing.Size(220, 100)
        Me.VCutTriple_PictureBox.TabIndex = 65
        Me.VCutTriple_PictureBox.TabStop = False
        '
        'VCutSingleCutSetting_Frame
        '
        Me.VCutSingleCutSetting_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.VCutSingleCutSetting_Frame.Controls.Add(Me.Label3)
        Me.VCutSingleCutSetting_Frame.Controls.Add(Me.Label2)
        Me.VCutSingleCutSetting_Frame.Controls.Add(Me.VCutSingleSetting_Minus_PictureBox)
        Me.VCutSingleCutSetting_Frame.Controls.Add(Me.VCutFoldSingle_Auto_Radio)
        Me.VCutSingleCutSetting_Frame.Controls.Add(Me.VCutFoldSingle_Manual_Radio)
        Me.VCutSingleCutSetting_Frame.Controls.Add(Me.VCutSingleCutSettingB_Label)
        Me.VCutSingleCutSetting_Frame.Controls.Add(Me.VCutSingleCutSettingA_Label)
        Me.VCutSingleCutSetting_Frame.Controls.Add(Me.VCutFoldWSingle_Text)
        Me.VCutSingleCutSetting_Frame.Controls.Add(Me.VCutSingleSetting_Plus_PictureBox)
        Me.VCutSingleCutSetting_Frame.Controls.Add(Me.VCutFoldWSingle_Label)
        Me.VCutSingleCutSetting_Frame.Controls.Add(Me.VCutZUncutSingleUnit_Label)
        Me.VCutSingleCutSetting_Frame.Controls.Add(Me.VCutZUncutSingle_Label)
        Me.VCutSingleCutSetting_Frame.Controls.Add(Me.VCutZUncutSingle_Text)
        Me.VCutSingleCutSetting_Frame.Controls.Add(Me.VCutFoldWSingleUnit_Label)
        Me.VCutSingleCutSetting_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutSingleCutSetting_Frame.Location = New System.Drawing.Point(6, 6)
        Me.VCutSingleCutSetting_Frame.Name = "VCutSingleCutSetting_Frame"
        Me.VCutSingleCutSetting_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.VCutSingleCutSetting_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutSingleCutSetting_Frame.Size = New System.Drawing.Size(400, 235)
        Me.VCutSingleCutSetting_Frame.TabIndex = 64
        Me.VCutSingleCutSetting_Frame.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(269, 125)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(39, 12)
        Me.Label3.TabIndex = 75
        Me.Label3.Text = "(a) < 0"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(79, 125)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(39, 12)
        Me.Label2.TabIndex = 74
        Me.Label2.Text = "(a) > 0"
        '
        'VCutSingleSetting_Minus_PictureBox
        '
        Me.VCutSingleSetting_Minus_PictureBox.Image = My.Resources.Resources.Vカット_シングル_マイナス
        Me.VCutSingleSetting_Minus_PictureBox.Location = New System.Drawing.Point(210, 20)
        Me.VCutSingleSetting_Minus_PictureBox.Name = "VCutSingleSetting_Minus_PictureBox"
        Me.VCutSingleSetting_Minus_PictureBox.Size = New System.Drawing.Size(182, 100)
        Me.VCutSingleSetting_Minus_PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.VCutSingleSetting_Minus_PictureBox.TabIndex = 73
        Me.VCutSingleSetting_Minus_PictureBox.TabStop = False
        '
        'VCutFoldSingle_Auto_Radio
        '
        Me.VCutFoldSingle_Auto_Radio.AutoSize = True
        Me.VCutFoldSingle_Auto_Radio.BackColor = System.Drawing.SystemColors.Control
        Me.VCutFoldSingle_Auto_Radio.Checked = True
        Me.VCutFoldSingle_Auto_Radio.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutFoldSingle_Auto_Radio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutFoldSingle_Auto_Radio.Location = New System.Drawing.Point(197, 189)
        Me.VCutFoldSingle_Auto_Radio.Name = "VCutFoldSingle_Auto_Radio"
        Me.VCutFoldSingle_Auto_Radio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutFoldSingle_Auto_Radio.Size = New System.Drawing.Size(47, 16)
        Me.VCutFoldSingle_Auto_Radio.TabIndex = 71
        Me.VCutFoldSingle_Auto_Radio.TabStop = True
        Me.VCutFoldSingle_Auto_Radio.Text = "自動"
        Me.VCutFoldSingle_Auto_Radio.UseVisualStyleBackColor = False
        '
        'VCutFoldSingle_Manual_Radio
        '
        Me.VCutFoldSingle_Manual_Radio.AutoSize = True
        Me.VCutFoldSingle_Manual_Radio.BackColor = System.Drawing.SystemColors.Control
        Me.VCutFoldSingle_Manual_Radio.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutFoldSingle_Manual_Radio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutFoldSingle_Manual_Radio.Location = New System.Drawing.Point(197, 208)
        Me.VCutFoldSingle_Manual_Radio.Name = "VCutFoldSingle_Manual_Radio"
        Me.VCutFoldSingle_Manual_Radio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutFoldSingle_Manual_Radio.Size = New System.Drawing.Size(47, 16)
        Me.VCutFoldSingle_Manual_Radio.TabIndex = 72
        Me.VCutFoldSingle_Manual_Radio.Text = "手動"
        Me.VCutFoldSingle_Manual_Radio.UseVisualStyleBackColor = False
        '
        'VCutSingleCutSettingB_Label
        '
        Me.VCutSingleCutSettingB_Label.AutoSize = True
        Me.VCutSingleCutSettingB_Label.BackColor = System.Drawing.SystemColors.Control
        Me.VCutSingleCutSettingB_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutSingleCutSettingB_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutSingleCutSettingB_Label.Location = New System.Drawing.Point(17, 191)
        Me.VCutSingleCutSettingB_Label.Name = "VCutSingleCutSettingB_Label"
        Me.VCutSingleCutSettingB_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutSingleCutSettingB_Label.Size = New System.Drawing.Size(19, 12)
        Me.VCutSingleCutSettingB_Label.TabIndex = 70
        Me.VCutSingleCutSettingB_Label.Text = "(b)"
        '
        'VCutSingleCutSettingA_Label
        '
        Me.VCutSingleCutSettingA_Label.AutoSize = True
        Me.VCutSingleCutSettingA_Label.BackColor = System.Drawing.SystemColors.Control
        Me.VCutSingleCutSettingA_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutSingleCutSettingA_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutSingleCutSettingA_Label.Location = New System.Drawing.Point(17, 163)
        Me.VCutSingleCutSettingA_Label.Name = "VCutSingleCutSettingA_Label"
        Me.VCutSingleCutSettingA_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutSingleCutSettingA_Label.Size = New System.Drawing.Size(19, 12)
        Me.VCutSingleCutSettingA_Label.TabIndex = 69
        Me.VCutSingleCutSettingA_Label.Text = "(a)"
        '
        'VCutFoldWSingle_Text
        '
        Me.VCutFoldWSingle_Text.BackColor = System.Drawing.SystemColors.Window
        Me.VCutFoldWSingle_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.VCutFoldWSingle_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.VCutFoldWSingle_Text.Location = New System.Drawing.Point(260, 206)
        Me.VCutFoldWSingle_Text.MaxLength = 0
        Me.VCutFoldWSingle_Text.Name = "VCutFoldWSingle_Text"
        Me.VCutFoldWSingle_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutFoldWSingle_Text.Size = New System.Drawing.Size(73, 19)
        Me.VCutFoldWSingle_Text.TabIndex = 66
        Me.VCutFoldWSingle_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'VCutSingleSetting_Plus_PictureBox
        '
        Me.VCutSingleSetting_Plus_PictureBox.Image = My.Resources.Resources.Vカット_シングル_プラス
        Me.VCutSingleSetting_Plus_PictureBox.Location = New System.Drawing.Point(19, 20)
        Me.VCutSingleSetting_Plus_PictureBox.Name = "VCutSingleSetting_Plus_PictureBox"
        Me.VCutSingleSetting_Plus_PictureBox.Size = New System.Drawing.Size(185, 100)
        Me.VCutSingleSetting_Plus_PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.VCutSingleSetting_Plus_PictureBox.TabIndex = 64
        Me.VCutSingleSetting_Plus_PictureBox.TabStop = False
        '
        'VCutFoldWSingle_Label
        '
        Me.VCutFoldWSingle_Label.BackColor = System.Drawing.SystemColors.Control
        Me.VCutFoldWSingle_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutFoldWSingle_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutFoldWSingle_Label.Location = New System.Drawing.Point(35, 188)
        Me.VCutFoldWSingle_Label.Name = "VCutFoldWSingle_Label"
        Me.VCutFoldWSingle_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutFoldWSingle_Label.Size = New System.Drawing.Size(154, 19)
        Me.VCutFoldWSingle_Label.TabIndex = 67
        Me.VCutFoldWSingle_Label.Text = "折り幅補正値 (シングル)"
        Me.VCutFoldWSingle_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VCutZUncutSingleUnit_Label
        '
        Me.VCutZUncutSingleUnit_Label.AutoSize = True
        Me.VCutZUncutSingleUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.VCutZUncutSingleUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutZUncutSingleUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutZUncutSingleUnit_Label.Location = New System.Drawing.Point(271, 159)
        Me.VCutZUncutSingleUnit_Label.Name = "VCutZUncutSingleUnit_Label"
        Me.VCutZUncutSingleUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutZUncutSingleUnit_Label.Size = New System.Drawing.Size(23, 12)
        Me.VCutZUncutSingleUnit_Label.TabIndex = 62
        Me.VCutZUncutSingleUnit_Label.Text = "mm"
        '
        'VCutZUncutSingle_Label
        '
        Me.VCutZUncutSingle_Label.BackColor = System.Drawing.SystemColors.Control
        Me.VCutZUncutSingle_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutZUncutSingle_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutZUncutSingle_Label.Location = New System.Drawing.Point(35, 160)
        Me.VCutZUncutSingle_Label.Name = "VCutZUncutSingle_Label"
        Me.VCutZUncutSingle_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutZUncutSingle_Label.Size = New System.Drawing.Size(154, 19)
        Me.VCutZUncutSingle_Label.TabIndex = 61
        Me.VCutZUncutSingle_Label.Text = "Z残し量(シングル)"
        Me.VCutZUncutSingle_Label.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'VCutZUncutSingle_Text
        '
        Me.VCutZUncutSingle_Text.BackColor = System.Drawing.SystemColors.Window
        Me.VCutZUncutSingle_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.VCutZUncutSingle_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.VCutZUncutSingle_Text.Location = New System.Drawing.Point(195, 156)
        Me.VCutZUncutSingle_Text.MaxLength = 0
        Me.VCutZUncutSingle_Text.Name = "VCutZUncutSingle_Text"
        Me.VCutZUncutSingle_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutZUncutSingle_Text.Size = New System.Drawing.Size(73, 19)
        Me.VCutZUncutSingle_Text.TabIndex = 5
        Me.VCutZUncutSingle_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'VCutFoldWSingleUnit_Label
        '
        Me.VCutFoldWSingleUnit_Label.AutoSize = True
        Me.VCutFoldWSingleUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.VCutFoldWSingleUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.VCutFoldWSingleUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.VCutFoldWSingleUnit_Label.Location = New System.Drawing.Point(336, 210)
        Me.VCutFoldWSingleUnit_Label.Name = "VCutFoldWSingleUnit_Label"
        Me.VCutFoldWSingleUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.VCutFoldWSingleUnit_Label.Size = New System.Drawing.Size(23, 12)
        Me.VCutFoldWSingleUnit_Label.TabIndex = 68
        Me.VCutFoldWSingleUnit_Label.Text = "mm"
        '
        'TestButton
        '
        Me.TestButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.TestButton.BackColor = System.Drawing.SystemColors.Control
        Me.TestButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.TestButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TestButton.Location = New System.Drawing.Point(449, 752)
        Me.TestButton.Name = "TestButton"
        Me.TestButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TestButton.Size = New System.Drawing.Size(129, 41)
        Me.TestButton.TabIndex = 92
        Me.TestButton.Text = "テストカット"
        Me.TestButton.UseVisualStyleBackColor = False
        '
        'WorkThicknessText1
        '
        Me.WorkThicknessText1.AcceptsReturn = True
        Me.WorkThicknessText1.BackColor = System.Drawing.SystemColors.Window
        Me.WorkThicknessText1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.WorkThicknessText1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.WorkThicknessText1.Location = New System.Drawing.Point(694, 24)
        Me.WorkThicknessText1.MaxLength = 0
        Me.WorkThicknessText1.Multiline = True
        Me.WorkThicknessText1.Name = "WorkThicknessText1"
        Me.WorkThicknessText1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WorkThicknessText1.Size = New System.Drawing.Size(73, 19)
        Me.WorkThicknessText1.TabIndex = 94
        Me.WorkThicknessText1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'WorkThicknessLabel1
        '
        Me.WorkThicknessLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.WorkThicknessLabel1.Cursor = System.Windows.Forms.Cursors.Default
        Me.WorkThicknessLabel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WorkThicknessLabel1.Location = New System.Drawing.Point(606, 24)
        Me.WorkThicknessLabel1.Name = "WorkThicknessLabel1"
        Me.WorkThicknessLabel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WorkThicknessLabel1.Size = New System.Drawing.Size(82, 19)
        Me.WorkThicknessLabel1.TabIndex = 95
        Me.WorkThicknessLabel1.Text = "ワーク厚"
        Me.WorkThicknessLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ToolSetButton
        '
        Me.ToolSetButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ToolSetButton.BackColor = System.Drawing.SystemColors.Control
        Me.ToolSetButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ToolSetButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolSetButton.Location = New System.Drawing.Point(294, 752)
        Me.ToolSetButton.Name = "ToolSetButton"
        Me.ToolSetButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolSetButton.Size = New System.Drawing.Size(129, 41)
        Me.ToolSetButton.TabIndex = 91
        Me.ToolSetButton.Text = "ツール設定"
        Me.ToolSetButton.UseVisualStyleBackColor = False
        '
        'CancelButton
        '
        Me.CancelButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CancelButton.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelButton.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelButton.Location = New System.Drawing.Point(603, 752)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelButton.Size = New System.Drawing.Size(129, 41)
        Me.CancelButton.TabIndex = 93
        Me.CancelButton.Text = "ｷｬﾝｾﾙ"
        Me.CancelButton.UseVisualStyleBackColor = False
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.BackColor = System.Drawing.SystemColors.Control
        Me.OK_Button.Cursor = System.Windows.Forms.Cursors.Default
        Me.OK_Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OK_Button.Location = New System.Drawing.Point(139, 752)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OK_Button.Size = New System.Drawing.Size(129, 41)
        Me.OK_Button.TabIndex = 90
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'CopyCutCondition_Button
        '
        Me.CopyCutCondition_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CopyCutCondition_Button.BackColor = System.Drawing.SystemColors.Control
        Me.CopyCutCondition_Button.Cursor = System.Windows.Forms.Cursors.Default
        Me.CopyCutCondition_Button.Enabled = False
        Me.CopyCutCondition_Button.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.CopyCutCondition_Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CopyCutCondition_Button.Location = New System.Drawing.Point(705, 23)
        Me.CopyCutCondition_Button.Name = "CopyCutCondition_Button"
        Me.CopyCutCondition_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CopyCutCondition_Button.Size = New System.Drawing.Size(110, 25)
        Me.CopyCutCondition_Button.TabIndex = 3
        Me.CopyCutCondition_Button.TabStop = False
        Me.CopyCutCondition_Button.Text = "条件コピー"
        Me.CopyCutCondition_Button.UseVisualStyleBackColor = False
        '
        'CutConditionNameCombo_Label
        '
        Me.CutConditionNameCombo_Label.BackColor = System.Drawing.SystemColors.Control
        Me.CutConditionNameCombo_Label.Cursor = System.Windows.Forms.Cursors.Default
    End Sub
End Class

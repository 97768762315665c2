Partial Class MakeCondition
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.OK_Button = New System.Windows.Forms.Button
        Me.MakeCondBlade_Label = New System.Windows.Forms.Label
        Me.MakeCondTool_Label = New System.Windows.Forms.Label
        Me.MakeCondStation_Label = New System.Windows.Forms.Label
        Me.MakeCondRepeatCut_Label = New System.Windows.Forms.Label
        Me.MakeCondSpeed_Label = New System.Windows.Forms.Label
        Me.MakeCondPress_Label = New System.Windows.Forms.Label
        Me.MakeCondZSpeed_Label = New System.Windows.Forms.Label
        Me.MakeCondStation_ComboBox = New System.Windows.Forms.ComboBox
        Me.MakeCondRepeatCut_Text = New System.Windows.Forms.TextBox
        Me.MakeCondPressUnit_Label = New System.Windows.Forms.Label
        Me.MakeCondTool_ComboBox = New System.Windows.Forms.ComboBox
        Me.MakeCondBlade_ComboBox = New System.Windows.Forms.ComboBox
        Me.MakeCondSpeed_Text = New System.Windows.Forms.TextBox
        Me.MakeCondPress_Text = New System.Windows.Forms.TextBox
        Me.MakeCondZSpeed_Text = New System.Windows.Forms.TextBox
        Me.MakeCondCutDir_ComboBox = New System.Windows.Forms.ComboBox
        Me.MakeCondRpm_Text = New System.Windows.Forms.TextBox
        Me.MakeCondWork_Label = New System.Windows.Forms.Label
        Me.MakeCondCutDir_Label = New System.Windows.Forms.Label
        Me.MakeCondRpm_Label = New System.Windows.Forms.Label
        Me.MakeCondWork_Text = New System.Windows.Forms.TextBox
        Me.MakeCondWorkUnit_Label = New System.Windows.Forms.Label
        Me.MakeCondSpeedUnit_Label = New System.Windows.Forms.Label
        Me.MakeCondZSpeedUnit_Label = New System.Windows.Forms.Label
        Me.MakeCondRpmUnit_Label = New System.Windows.Forms.Label
        Me.MakeCondMarkoff_Label = New System.Windows.Forms.Label
        Me.MakeCondMarkoff_Text = New System.Windows.Forms.TextBox
        Me.MakeCondMarkoffUnit_Label = New System.Windows.Forms.Label
        Me.MakeCondZpos_Label = New System.Windows.Forms.Label
        Me.MakeCondZpos_Text = New System.Windows.Forms.TextBox
        Me.MakeCondZposUnit_Label = New System.Windows.Forms.Label
        Me.MakeCond1timeZpos_Label = New System.Windows.Forms.Label
        Me.MakeCond1timeZpos_Text = New System.Windows.Forms.TextBox
        Me.MakeCondTimes_button = New System.Windows.Forms.RadioButton
        Me.MakeCond1timeZ_button = New System.Windows.Forms.RadioButton
        Me.MakeCondZcalc = New System.Windows.Forms.GroupBox
        Me.MakeCond1timeZposUnit_Label = New System.Windows.Forms.Label
        Me.MakeCondZpos_PictureBox = New System.Windows.Forms.PictureBox
        Me.MakeCondA_Label = New System.Windows.Forms.Label
        Me.MakeCondB_Label = New System.Windows.Forms.Label
        Me.MakeCondC_Label = New System.Windows.Forms.Label
        Me.MakeCondPressTime_Label = New System.Windows.Forms.Label
        Me.MakeCondVUncutUnit_Label = New System.Windows.Forms.Label
        Me.MakeCondVUncut_Text = New System.Windows.Forms.TextBox
        Me.MakeCondVUncut_Label = New System.Windows.Forms.Label
        Me.MakeCondVOffsetUnit_Label = New System.Windows.Forms.Label
        Me.MakeCondVOffset_Text = New System.Windows.Forms.TextBox
        Me.MakeCondVOffset_Label = New System.Windows.Forms.Label
        Me.MakeCondC_V_Label = New System.Windows.Forms.Label
        Me.MakeCondZcalc.SuspendLayout()
        CType(Me.MakeCondZpos_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Location = New System.Drawing.Point(295, 463)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 33)
        Me.Cancel_Button.TabIndex = 81
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(213, 463)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 33)
        Me.OK_Button.TabIndex = 80
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = True
        '
        'MakeCondBlade_Label
        '
        Me.MakeCondBlade_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondBlade_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondBlade_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondBlade_Label.Location = New System.Drawing.Point(35, 198)
        Me.MakeCondBlade_Label.Name = "MakeCondBlade_Label"
        Me.MakeCondBlade_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondBlade_Label.Size = New System.Drawing.Size(72, 20)
        Me.MakeCondBlade_Label.TabIndex = 13
        Me.MakeCondBlade_Label.Text = "刃の種類"
        Me.MakeCondBlade_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeCondTool_Label
        '
        Me.MakeCondTool_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondTool_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondTool_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondTool_Label.Location = New System.Drawing.Point(35, 55)
        Me.MakeCondTool_Label.Name = "MakeCondTool_Label"
        Me.MakeCondTool_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondTool_Label.Size = New System.Drawing.Size(72, 20)
        Me.MakeCondTool_Label.TabIndex = 3
        Me.MakeCondTool_Label.Text = "ツール"
        Me.MakeCondTool_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeCondStation_Label
        '
        Me.MakeCondStation_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondStation_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondStation_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondStation_Label.Location = New System.Drawing.Point(35, 29)
        Me.MakeCondStation_Label.Name = "MakeCondStation_Label"
        Me.MakeCondStation_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondStation_Label.Size = New System.Drawing.Size(72, 20)
        Me.MakeCondStation_Label.TabIndex = 1
        Me.MakeCondStation_Label.Text = "ステーション"
        Me.MakeCondStation_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeCondRepeatCut_Label
        '
        Me.MakeCondRepeatCut_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondRepeatCut_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondRepeatCut_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondRepeatCut_Label.Location = New System.Drawing.Point(21, 24)
        Me.MakeCondRepeatCut_Label.Name = "MakeCondRepeatCut_Label"
        Me.MakeCondRepeatCut_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondRepeatCut_Label.Size = New System.Drawing.Size(76, 20)
        Me.MakeCondRepeatCut_Label.TabIndex = 29
        Me.MakeCondRepeatCut_Label.Text = "カット回数"
        Me.MakeCondRepeatCut_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeCondSpeed_Label
        '
        Me.MakeCondSpeed_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondSpeed_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondSpeed_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondSpeed_Label.Location = New System.Drawing.Point(35, 229)
        Me.MakeCondSpeed_Label.Name = "MakeCondSpeed_Label"
        Me.MakeCondSpeed_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondSpeed_Label.Size = New System.Drawing.Size(72, 19)
        Me.MakeCondSpeed_Label.TabIndex = 15
        Me.MakeCondSpeed_Label.Text = "スピード"
        Me.MakeCondSpeed_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeCondPress_Label
        '
        Me.MakeCondPress_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondPress_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondPress_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondPress_Label.Location = New System.Drawing.Point(35, 258)
        Me.MakeCondPress_Label.Name = "MakeCondPress_Label"
        Me.MakeCondPress_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondPress_Label.Size = New System.Drawing.Size(72, 19)
        Me.MakeCondPress_Label.TabIndex = 18
        Me.MakeCondPress_Label.Text = "圧力"
        Me.MakeCondPress_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeCondZSpeed_Label
        '
        Me.MakeCondZSpeed_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondZSpeed_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondZSpeed_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondZSpeed_Label.Location = New System.Drawing.Point(37, 288)
        Me.MakeCondZSpeed_Label.Name = "MakeCondZSpeed_Label"
        Me.MakeCondZSpeed_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondZSpeed_Label.Size = New System.Drawing.Size(70, 19)
        Me.MakeCondZSpeed_Label.TabIndex = 21
        Me.MakeCondZSpeed_Label.Text = "Z速度"
        Me.MakeCondZSpeed_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeCondStation_ComboBox
        '
        Me.MakeCondStation_ComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.MakeCondStation_ComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondStation_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MakeCondStation_ComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MakeCondStation_ComboBox.ItemHeight = 12
        Me.MakeCondStation_ComboBox.Location = New System.Drawing.Point(113, 29)
        Me.MakeCondStation_ComboBox.Name = "MakeCondStation_ComboBox"
        Me.MakeCondStation_ComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondStation_ComboBox.Size = New System.Drawing.Size(185, 20)
        Me.MakeCondStation_ComboBox.TabIndex = 2
        '
        'MakeCondRepeatCut_Text
        '
        Me.MakeCondRepeatCut_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MakeCondRepeatCut_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MakeCondRepeatCut_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MakeCondRepeatCut_Text.Location = New System.Drawing.Point(103, 24)
        Me.MakeCondRepeatCut_Text.MaxLength = 0
        Me.MakeCondRepeatCut_Text.Name = "MakeCondRepeatCut_Text"
        Me.MakeCondRepeatCut_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondRepeatCut_Text.Size = New System.Drawing.Size(92, 19)
        Me.MakeCondRepeatCut_Text.TabIndex = 30
        Me.MakeCondRepeatCut_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MakeCondPressUnit_Label
        '
        Me.MakeCondPressUnit_Label.AutoSize = True
        Me.MakeCondPressUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondPressUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondPressUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondPressUnit_Label.Location = New System.Drawing.Point(230, 266)
        Me.MakeCondPressUnit_Label.Name = "MakeCondPressUnit_Label"
        Me.MakeCondPressUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondPressUnit_Label.Size = New System.Drawing.Size(11, 12)
        Me.MakeCondPressUnit_Label.TabIndex = 20
        Me.MakeCondPressUnit_Label.Text = "g"
        '
        'MakeCondTool_ComboBox
        '
        Me.MakeCondTool_ComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.MakeCondTool_ComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondTool_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MakeCondTool_ComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MakeCondTool_ComboBox.ItemHeight = 12
        Me.MakeCondTool_ComboBox.Location = New System.Drawing.Point(113, 57)
        Me.MakeCondTool_ComboBox.Name = "MakeCondTool_ComboBox"
        Me.MakeCondTool_ComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondTool_ComboBox.Size = New System.Drawing.Size(185, 20)
        Me.MakeCondTool_ComboBox.TabIndex = 4
        '
        'MakeCondBlade_ComboBox
        '
        Me.MakeCondBlade_ComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.MakeCondBlade_ComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondBlade_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MakeCondBlade_ComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MakeCondBlade_ComboBox.Location = New System.Drawing.Point(113, 198)
        Me.MakeCondBlade_ComboBox.Name = "MakeCondBlade_ComboBox"
        Me.MakeCondBlade_ComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondBlade_ComboBox.Size = New System.Drawing.Size(111, 20)
        Me.MakeCondBlade_ComboBox.TabIndex = 14
        '
        'MakeCondSpeed_Text
        '
        Me.MakeCondSpeed_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MakeCondSpeed_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MakeCondSpeed_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MakeCondSpeed_Text.Location = New System.Drawing.Point(113, 229)
        Me.MakeCondSpeed_Text.MaxLength = 0
        Me.MakeCondSpeed_Text.Name = "MakeCondSpeed_Text"
        Me.MakeCondSpeed_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondSpeed_Text.Size = New System.Drawing.Size(111, 19)
        Me.MakeCondSpeed_Text.TabIndex = 16
        Me.MakeCondSpeed_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MakeCondPress_Text
        '
        Me.MakeCondPress_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MakeCondPress_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MakeCondPress_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MakeCondPress_Text.Location = New System.Drawing.Point(113, 258)
        Me.MakeCondPress_Text.MaxLength = 0
        Me.MakeCondPress_Text.Name = "MakeCondPress_Text"
        Me.MakeCondPress_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondPress_Text.Size = New System.Drawing.Size(111, 19)
        Me.MakeCondPress_Text.TabIndex = 19
        Me.MakeCondPress_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MakeCondZSpeed_Text
        '
        Me.MakeCondZSpeed_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MakeCondZSpeed_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MakeCondZSpeed_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MakeCondZSpeed_Text.Location = New System.Drawing.Point(113, 288)
        Me.MakeCondZSpeed_Text.MaxLength = 0
        Me.MakeCondZSpeed_Text.Name = "MakeCondZSpeed_Text"
        Me.MakeCondZSpeed_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondZSpeed_Text.Size = New System.Drawing.Size(111, 19)
        Me.MakeCondZSpeed_Text.TabIndex = 22
        Me.MakeCondZSpeed_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MakeCondCutDir_ComboBox
        '
        Me.MakeCondCutDir_ComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.MakeCondCutDir_ComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondCutDir_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MakeCondCutDir_ComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MakeCondCutDir_ComboBox.Location = New System.Drawing.Point(113, 319)
        Me.MakeCondCutDir_ComboBox.Name = "MakeCondCutDir_ComboBox"
        Me.MakeCondCutDir_ComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondCutDir_ComboBox.Size = New System.Drawing.Size(111, 20)
        Me.MakeCondCutDir_ComboBox.TabIndex = 25
        '
        'MakeCondRpm_Text
        '
        Me.MakeCondRpm_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MakeCondRpm_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MakeCondRpm_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MakeCondRpm_Text.Location = New System.Drawing.Point(113, 351)
        Me.MakeCondRpm_Text.MaxLength = 0
        Me.MakeCondRpm_Text.Name = "MakeCondRpm_Text"
        Me.MakeCondRpm_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondRpm_Text.Size = New System.Drawing.Size(111, 19)
        Me.MakeCondRpm_Text.TabIndex = 27
        Me.MakeCondRpm_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MakeCondWork_Label
        '
        Me.MakeCondWork_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondWork_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondWork_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondWork_Label.Location = New System.Drawing.Point(46, 98)
        Me.MakeCondWork_Label.Name = "MakeCondWork_Label"
        Me.MakeCondWork_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondWork_Label.Size = New System.Drawing.Size(61, 20)
        Me.MakeCondWork_Label.TabIndex = 5
        Me.MakeCondWork_Label.Text = "ワーク厚"
        Me.MakeCondWork_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeCondCutDir_Label
        '
        Me.MakeCondCutDir_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondCutDir_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondCutDir_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondCutDir_Label.Location = New System.Drawing.Point(35, 320)
        Me.MakeCondCutDir_Label.Name = "MakeCondCutDir_Label"
        Me.MakeCondCutDir_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondCutDir_Label.Size = New System.Drawing.Size(72, 19)
        Me.MakeCondCutDir_Label.TabIndex = 24
        Me.MakeCondCutDir_Label.Text = "カット方向"
        Me.MakeCondCutDir_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeCondRpm_Label
        '
        Me.MakeCondRpm_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondRpm_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondRpm_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondRpm_Label.Location = New System.Drawing.Point(35, 351)
        Me.MakeCondRpm_Label.Name = "MakeCondRpm_Label"
        Me.MakeCondRpm_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondRpm_Label.Size = New System.Drawing.Size(72, 19)
        Me.MakeCondRpm_Label.TabIndex = 26
        Me.MakeCondRpm_Label.Text = "回転数"
        Me.MakeCondRpm_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeCondWork_Text
        '
        Me.MakeCondWork_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MakeCondWork_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MakeCondWork_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MakeCondWork_Text.Location = New System.Drawing.Point(113, 99)
        Me.MakeCondWork_Text.MaxLength = 0
        Me.MakeCondWork_Text.Name = "MakeCondWork_Text"
        Me.MakeCondWork_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondWork_Text.Size = New System.Drawing.Size(111, 19)
        Me.MakeCondWork_Text.TabIndex = 6
        Me.MakeCondWork_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MakeCondWorkUnit_Label
        '
        Me.MakeCondWorkUnit_Label.AutoSize = True
        Me.MakeCondWorkUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondWorkUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondWorkUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondWorkUnit_Label.Location = New System.Drawing.Point(230, 106)
        Me.MakeCondWorkUnit_Label.Name = "MakeCondWorkUnit_Label"
        Me.MakeCondWorkUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondWorkUnit_Label.Size = New System.Drawing.Size(23, 12)
        Me.MakeCondWorkUnit_Label.TabIndex = 7
        Me.MakeCondWorkUnit_Label.Text = "mm"
        '
        'MakeCondSpeedUnit_Label
        '
        Me.MakeCondSpeedUnit_Label.AutoSize = True
        Me.MakeCondSpeedUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondSpeedUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondSpeedUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondSpeedUnit_Label.Location = New System.Drawing.Point(230, 236)
        Me.MakeCondSpeedUnit_Label.Name = "MakeCondSpeedUnit_Label"
        Me.MakeCondSpeedUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondSpeedUnit_Label.Size = New System.Drawing.Size(32, 12)
        Me.MakeCondSpeedUnit_Label.TabIndex = 17
        Me.MakeCondSpeedUnit_Label.Text = "cm/s"
        '
        'MakeCondZSpeedUnit_Label
        '
        Me.MakeCondZSpeedUnit_Label.AutoSize = True
        Me.MakeCondZSpeedUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondZSpeedUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondZSpeedUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondZSpeedUnit_Label.Location = New System.Drawing.Point(230, 295)
        Me.MakeCondZSpeedUnit_Label.Name = "MakeCondZSpeedUnit_Label"
        Me.MakeCondZSpeedUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondZSpeedUnit_Label.Size = New System.Drawing.Size(35, 12)
        Me.MakeCondZSpeedUnit_Label.TabIndex = 23
        Me.MakeCondZSpeedUnit_Label.Text = "mm/s"
        '
        'MakeCondRpmUnit_Label
        '
        Me.MakeCondRpmUnit_Label.AutoSize = True
        Me.MakeCondRpmUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondRpmUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondRpmUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondRpmUnit_Label.Location = New System.Drawing.Point(230, 358)
        Me.MakeCondRpmUnit_Label.Name = "MakeCondRpmUnit_Label"
        Me.MakeCondRpmUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondRpmUnit_Label.Size = New System.Drawing.Size(24, 12)
        Me.MakeCondRpmUnit_Label.TabIndex = 28
        Me.MakeCondRpmUnit_Label.Text = "rpm"
        '
        'MakeCondMarkoff_Label
        '
        Me.MakeCondMarkoff_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondMarkoff_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondMarkoff_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondMarkoff_Label.Location = New System.Drawing.Point(72, 130)
        Me.MakeCondMarkoff_Label.Name = "MakeCondMarkoff_Label"
        Me.MakeCondMarkoff_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondMarkoff_Label.Size = New System.Drawing.Size(61, 20)
        Me.MakeCondMarkoff_Label.TabIndex = 8
        Me.MakeCondMarkoff_Label.Text = "けがき量"
        Me.MakeCondMarkoff_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeCondMarkoff_Text
        '
        Me.MakeCondMarkoff_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MakeCondMarkoff_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MakeCondMarkoff_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MakeCondMarkoff_Text.Location = New System.Drawing.Point(139, 130)
        Me.MakeCondMarkoff_Text.MaxLength = 0
        Me.MakeCondMarkoff_Text.Name = "MakeCondMarkoff_Text"
        Me.MakeCondMarkoff_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondMarkoff_Text.Size = New System.Drawing.Size(111, 19)
        Me.MakeCondMarkoff_Text.TabIndex = 8
        Me.MakeCondMarkoff_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MakeCondMarkoffUnit_Label
        '
        Me.MakeCondMarkoffUnit_Label.AutoSize = True
        Me.MakeCondMarkoffUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondMarkoffUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondMarkoffUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondMarkoffUnit_Label.Location = New System.Drawing.Point(256, 137)
        Me.MakeCondMarkoffUnit_Label.Name = "MakeCondMarkoffUnit_Label"
        Me.MakeCondMarkoffUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondMarkoffUnit_Label.Size = New System.Drawing.Size(23, 12)
        Me.MakeCondMarkoffUnit_Label.TabIndex = 9
        Me.MakeCondMarkoffUnit_Label.Text = "mm"
        '
        'MakeCondZpos_Label
        '
        Me.MakeCondZpos_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondZpos_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondZpos_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondZpos_Label.Location = New System.Drawing.Point(74, 155)
        Me.MakeCondZpos_Label.Name = "MakeCondZpos_Label"
        Me.MakeCondZpos_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondZpos_Label.Size = New System.Drawing.Size(59, 20)
        Me.MakeCondZpos_Label.TabIndex = 10
        Me.MakeCondZpos_Label.Text = "Z残し量"
        Me.MakeCondZpos_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeCondZpos_Text
        '
        Me.MakeCondZpos_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MakeCondZpos_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MakeCondZpos_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MakeCondZpos_Text.Location = New System.Drawing.Point(139, 155)
        Me.MakeCondZpos_Text.MaxLength = 0
        Me.MakeCondZpos_Text.Name = "MakeCondZpos_Text"
        Me.MakeCondZpos_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondZpos_Text.Size = New System.Drawing.Size(111, 19)
        Me.MakeCondZpos_Text.TabIndex = 11
        Me.MakeCondZpos_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MakeCondZposUnit_Label
        '
        Me.MakeCondZposUnit_Label.AutoSize = True
        Me.MakeCondZposUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondZposUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondZposUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondZposUnit_Label.Location = New System.Drawing.Point(256, 162)
        Me.MakeCondZposUnit_Label.Name = "MakeCondZposUnit_Label"
        Me.MakeCondZposUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondZposUnit_Label.Size = New System.Drawing.Size(23, 12)
        Me.MakeCondZposUnit_Label.TabIndex = 12
        Me.MakeCondZposUnit_Label.Text = "mm"
        '
        'MakeCond1timeZpos_Label
        '
        Me.MakeCond1timeZpos_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCond1timeZpos_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCond1timeZpos_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCond1timeZpos_Label.Location = New System.Drawing.Point(21, 49)
        Me.MakeCond1timeZpos_Label.Name = "MakeCond1timeZpos_Label"
        Me.MakeCond1timeZpos_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCond1timeZpos_Label.Size = New System.Drawing.Size(76, 35)
        Me.MakeCond1timeZpos_Label.TabIndex = 31
        Me.MakeCond1timeZpos_Label.Text = "1回あたりの" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "カット深さ"
        Me.MakeCond1timeZpos_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeCond1timeZpos_Text
        '
        Me.MakeCond1timeZpos_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MakeCond1timeZpos_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MakeCond1timeZpos_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MakeCond1timeZpos_Text.Location = New System.Drawing.Point(103, 57)
        Me.MakeCond1timeZpos_Text.MaxLength = 0
        Me.MakeCond1timeZpos_Text.Name = "MakeCond1timeZpos_Text"
        Me.MakeCond1timeZpos_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCond1timeZpos_Text.Size = New System.Drawing.Size(92, 19)
        Me.MakeCond1timeZpos_Text.TabIndex = 32
        Me.MakeCond1timeZpos_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MakeCondTimes_button
        '
        Me.MakeCondTimes_button.AutoSize = True
        Me.MakeCondTimes_button.Location = New System.Drawing.Point(21, 28)
        Me.MakeCondTimes_button.Name = "MakeCondTimes_button"
        Me.MakeCondTimes_button.Size = New System.Drawing.Size(14, 13)
        Me.MakeCondTimes_button.TabIndex = 82
        Me.MakeCondTimes_button.TabStop = True
        Me.MakeCondTimes_button.UseVisualStyleBackColor = True
        '
        'MakeCond1timeZ_button
        '
        Me.MakeCond1timeZ_button.AutoSize = True
        Me.MakeCond1timeZ_button.Location = New System.Drawing.Point(21, 60)
        Me.MakeCond1timeZ_button.Name = "MakeCond1timeZ_button"
        Me.MakeCond1timeZ_button.Size = New System.Drawing.Size(14, 13)
        Me.MakeCond1timeZ_button.TabIndex = 82
        Me.MakeCond1timeZ_button.TabStop = True
        Me.MakeCond1timeZ_button.UseVisualStyleBackColor = True
        '
        'MakeCondZcalc
        '
        Me.MakeCondZcalc.Controls.Add(Me.MakeCond1timeZ_button)
        Me.MakeCondZcalc.Controls.Add(Me.MakeCondTimes_button)
        Me.MakeCondZcalc.Controls.Add(Me.MakeCond1timeZpos_Text)
        Me.MakeCondZcalc.Controls.Add(Me.MakeCondRepeatCut_Text)
        Me.MakeCondZcalc.Controls.Add(Me.MakeCond1timeZpos_Label)
        Me.MakeCondZcalc.Controls.Add(Me.MakeCondRepeatCut_Label)
        Me.MakeCondZcalc.Controls.Add(Me.MakeCond1timeZposUnit_Label)
        Me.MakeCondZcalc.Location = New System.Drawing.Point(324, 25)
        Me.MakeCondZcalc.Name = "MakeCondZcalc"
        Me.MakeCondZcalc.Size = New System.Drawing.Size(244, 94)
        Me.MakeCondZcalc.TabIndex = 83
        Me.MakeCondZcalc.TabStop = False
        Me.MakeCondZcalc.Text = "Z位置計算方法の指定"
        '
        'MakeCond1timeZposUnit_Label
        '
        Me.MakeCond1timeZposUnit_Label.AutoSize = True
        Me.MakeCond1timeZposUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCond1timeZposUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCond1timeZposUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCond1timeZposUnit_Label.Location = New System.Drawing.Point(201, 61)
        Me.MakeCond1timeZposUnit_Label.Name = "MakeCond1timeZposUnit_Label"
        Me.MakeCond1timeZposUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCond1timeZposUnit_Label.Size = New System.Drawing.Size(23, 12)
        Me.MakeCond1timeZposUnit_Label.TabIndex = 9
        Me.MakeCond1timeZposUnit_Label.Text = "mm"
        '
        'MakeCondZpos_PictureBox
        '
        Me.MakeCondZpos_PictureBox.Image = My.Resources.Resources.MakeCond_Zpos_Felt0
        Me.MakeCondZpos_PictureBox.Location = New System.Drawing.Point(324, 178)
        Me.MakeCondZpos_PictureBox.Name = "MakeCondZpos_PictureBox"
        Me.MakeCondZpos_PictureBox.Size = New System.Drawing.Size(215, 141)
        Me.MakeCondZpos_PictureBox.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.MakeCondZpos_PictureBox.TabIndex = 84
        Me.MakeCondZpos_PictureBox.TabStop = False
        '
        'MakeCondA_Label
        '
        Me.MakeCondA_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondA_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondA_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondA_Label.Location = New System.Drawing.Point(12, 98)
        Me.MakeCondA_Label.Name = "MakeCondA_Label"
        Me.MakeCondA_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondA_Label.Size = New System.Drawing.Size(32, 20)
        Me.MakeCondA_Label.TabIndex = 8
        Me.MakeCondA_Label.Text = "(a)"
        Me.MakeCondA_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeCondB_Label
        '
        Me.MakeCondB_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondB_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondB_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondB_Label.Location = New System.Drawing.Point(37, 130)
        Me.MakeCondB_Label.Name = "MakeCondB_Label"
        Me.MakeCondB_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondB_Label.Size = New System.Drawing.Size(32, 20)
        Me.MakeCondB_Label.TabIndex = 8
        Me.MakeCondB_Label.Text = "(b)"
        Me.MakeCondB_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeCondC_Label
        '
        Me.MakeCondC_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondC_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondC_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondC_Label.Location = New System.Drawing.Point(37, 154)
        Me.MakeCondC_Label.Name = "MakeCondC_Label"
        Me.MakeCondC_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondC_Label.Size = New System.Drawing.Size(32, 20)
        Me.MakeCondC_Label.TabIndex = 8
        Me.MakeCondC_Label.Text = "(c)"
        Me.MakeCondC_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeCondPressTime_Label
        '
        Me.MakeCondPressTime_Label.Location = New System.Drawing.Point(378, 327)
        Me.MakeCondPressTime_Label.Name = "MakeCondPressTime_Label"
        Me.MakeCondPressTime_Label.Size = New System.Drawing.Size(170, 12)
        Me.MakeCondPressTime_Label.TabIndex = 85
        Me.MakeCondPressTime_Label.Text = "回カットする条件を生成します"
        Me.MakeCondPressTime_Label.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me.MakeCondPressTime_Label.Visible = False
        '
        'MakeCondVUncutUnit_Label
        '
        Me.MakeCondVUncutUnit_Label.AutoSize = True
        Me.MakeCondVUncutUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondVUncutUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondVUncutUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondVUncutUnit_Label.Location = New System.Drawing.Point(230, 389)
        Me.MakeCondVUncutUnit_Label.Name = "MakeCondVUncutUnit_Label"
        Me.MakeCondVUncutUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondVUncutUnit_Label.Size = New System.Drawing.Size(23, 12)
        Me.MakeCondVUncutUnit_Label.TabIndex = 88
        Me.MakeCondVUncutUnit_Label.Text = "mm"
        '
        'MakeCondVUncut_Text
        '
        Me.MakeCondVUncut_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MakeCondVUncut_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MakeCondVUncut_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MakeCondVUncut_Text.Location = New System.Drawing.Point(113, 382)
        Me.MakeCondVUncut_Text.MaxLength = 0
        Me.MakeCondVUncut_Text.Name = "MakeCondVUncut_Text"
        Me.MakeCondVUncut_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondVUncut_Text.Size = New System.Drawing.Size(111, 19)
        Me.MakeCondVUncut_Text.TabIndex = 87
        Me.MakeCondVUncut_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MakeCondVUncut_Label
        '
        Me.MakeCondVUncut_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondVUncut_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondVUncut_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondVUncut_Label.Location = New System.Drawing.Point(37, 382)
        Me.MakeCondVUncut_Label.Name = "MakeCondVUncut_Label"
        Me.MakeCondVUncut_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondVUncut_Label.Size = New System.Drawing.Size(70, 19)
        Me.MakeCondVUncut_Label.TabIndex = 86
        Me.MakeCondVUncut_Label.Text = "V残し量"
        Me.MakeCondVUncut_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeCondVOffsetUnit_Label
        '
        Me.MakeCondVOffsetUnit_Label.AutoSize = True
        Me.MakeCondVOffsetUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondVOffsetUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondVOffsetUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondVOffsetUnit_Label.Location = New System.Drawing.Point(230, 419)
        Me.MakeCondVOffsetUnit_Label.Name = "MakeCondVOffsetUnit_Label"
        Me.MakeCondVOffsetUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondVOffsetUnit_Label.Size = New System.Drawing.Size(23, 12)
        Me.MakeCondVOffsetUnit_Label.TabIndex = 91
        Me.MakeCondVOffsetUnit_Label.Text = "mm"
        '
        'MakeCondVOffset_Text
        '
        Me.MakeCondVOffset_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MakeCondVOffset_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MakeCondVOffset_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MakeCondVOffset_Text.Location = New System.Drawing.Point(113, 412)
        Me.MakeCondVOffset_Text.MaxLength = 0
        Me.MakeCondVOffset_Text.Name = "MakeCondVOffset_Text"
        Me.MakeCondVOffset_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondVOffset_Text.Size = New System.Drawing.Size(111, 19)
        Me.MakeCondVOffset_Text.TabIndex = 90
        Me.MakeCondVOffset_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MakeCondVOffset_Label
        '
        Me.MakeCondVOffset_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondVOffset_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondVOffset_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondVOffset_Label.Location = New System.Drawing.Point(37, 412)
        Me.MakeCondVOffset_Label.Name = "MakeCondVOffset_Label"
        Me.MakeCondVOffset_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondVOffset_Label.Size = New System.Drawing.Size(70, 19)
        Me.MakeCondVOffset_Label.TabIndex = 89
        Me.MakeCondVOffset_Label.Text = "V折り幅"
        Me.MakeCondVOffset_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeCondC_V_Label
        '
        Me.MakeCondC_V_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeCondC_V_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeCondC_V_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeCondC_V_Label.Location = New System.Drawing.Point(12, 381)
        Me.MakeCondC_V_Label.Name = "MakeCondC_V_Label"
        Me.MakeCondC_V_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeCondC_V_Label.Size = New System.Drawing.Size(32, 20)
        Me.MakeCondC_V_Label.TabIndex = 92
        Me.MakeCondC_V_Label.Text = "(c)"
        Me.MakeCondC_V_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeCondition
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(584, 514)
        Me.Controls.Add(Me.MakeCondC_V_Label)
        Me.Controls.Add(Me.MakeCondVOffsetUnit_Label)
        Me.Controls.Add(Me.MakeCondVOffset_Text)
        Me.Controls.Add(Me.MakeCondVOffset_Label)
        Me.Controls.Add(Me.MakeCondVUncutUnit_Label)
        Me.Controls.Add(Me.MakeCondVUncut_Text)
        Me.Controls.Add(Me.MakeCondVUncut_Label)
        Me.Controls.Add(Me.MakeCondPressTime_Label)
        Me.Controls.Add(Me.MakeCondZpos_PictureBox)
        Me.Controls.Add(Me.MakeCondZcalc)
        Me.Controls.Add(Me.MakeCondRpmUnit_Label)
        Me.Controls.Add(Me.MakeCondZSpeedUnit_Label)
        Me.Controls.Add(Me.MakeCondSpeedUnit_Label)
        Me.Controls.Add(Me.MakeCondZposUnit_Label)
        Me.Controls.Add(Me.MakeCondMarkoffUnit_Label)
        Me.Controls.Add(Me.MakeCondWorkUnit_Label)
        Me.Controls.Add(Me.MakeCondZpos_Text)
        Me.Controls.Add(Me.MakeCondMarkoff_Text)
        Me.Controls.Add(Me.MakeCondWork_Text)
        Me.Controls.Add(Me.MakeCondZpos_Label)
        Me.Controls.Add(Me.MakeCondRpm_Label)
        Me.Controls.Add(Me.MakeCondC_Label)
        Me.Controls.Add(Me.MakeCondB_Label)
        Me.Controls.Add(Me.MakeCondA_Label)
        Me.Controls.Add(Me.MakeCondMarkoff_Label)
        Me.Controls.Add(Me.MakeCondCutDir_Label)
        Me.Controls.Add(Me.MakeCondWork_Label)
        Me.Controls.Add(Me.MakeCondRpm_Text)
        Me.Controls.Add(Me.MakeCondCutDir_ComboBox)
        Me.Controls.Add(Me.MakeCondZSpeed_Text)
        Me.Controls.Add(Me.MakeCondPress_Text)
        Me.Controls.Add(Me.MakeCondSpeed_Text)
        Me.Controls.Add(Me.MakeCondBlade_ComboBox)
        Me.Controls.Add(Me.MakeCondTool_ComboBox)
        Me.Controls.Add(Me.MakeCondPressUnit_Label)
        Me.Controls.Add(Me.MakeCondStation_ComboBox)
        Me.Controls.Add(Me.MakeCondZSpeed_Label)
        Me.Controls.Add(Me.MakeCondPress_Label)
        Me.Controls.Add(Me.MakeCondSpeed_Label)
        Me.Controls.Add(Me.MakeCondBlade_Label)
        Me.Controls.Add(Me.MakeCondTool_Label)
        Me.Controls.Add(Me.MakeCondStation_Label)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MakeCondition"
        Me.Text = "MakeCondition"
        Me.MakeCondZcalc.ResumeLayout(False)
        Me.MakeCondZcalc.PerformLayout()
        CType(Me.MakeCondZpos_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class

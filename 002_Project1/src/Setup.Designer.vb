Partial Class Setup
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Cancel_Button = New System.Windows.Forms.Button
        Me.OK_Button = New System.Windows.Forms.Button
        Me.SSTab1 = New System.Windows.Forms.TabControl
        Me.PlotterSetting_TabPage = New System.Windows.Forms.TabPage
        Me.ZPosSetMethod_Frame = New System.Windows.Forms.GroupBox
        Me.ZPosSetFeltTop0_RadioButton = New System.Windows.Forms.RadioButton
        Me.ZPosSetMediaTop0_RadioButton = New System.Windows.Forms.RadioButton
        Me.ZPosSetMethod_PictureBox = New System.Windows.Forms.PictureBox
        Me.ToolSet_Button = New System.Windows.Forms.Button
        Me.OriginSelect_Frame = New System.Windows.Forms.GroupBox
        Me.OriginSelectCenter_Radio = New System.Windows.Forms.RadioButton
        Me.OriginSelectPlotterOrigin_Radio = New System.Windows.Forms.RadioButton
        Me.UsePlotter_Frame = New System.Windows.Forms.GroupBox
        Me.UsePlotter_Combo = New System.Windows.Forms.ComboBox
        Me.ValidOutputArea_Frame = New System.Windows.Forms.GroupBox
        Me.ValidOutputAreaReSet_Button = New System.Windows.Forms.Button
        Me.ValidOutputAreaY_Text = New System.Windows.Forms.TextBox
        Me.ValidOutputAreaX_Text = New System.Windows.Forms.TextBox
        Me.ValidOutputAreaY_Label = New System.Windows.Forms.Label
        Me.ValidOutputAreaYUnit_Label = New System.Windows.Forms.Label
        Me.ValidOutputAreaXUnit_Label = New System.Windows.Forms.Label
        Me.ValidOutputAreaX_Label = New System.Windows.Forms.Label
        Me.CommunicationSetting_TabPage = New System.Windows.Forms.TabPage
        Me.PortName_Combo = New System.Windows.Forms.ComboBox
        Me.PortName_Label = New System.Windows.Forms.Label
        Me.PortType_Combo = New System.Windows.Forms.ComboBox
        Me.IPAddress_TextBox = New System.Windows.Forms.TextBox
        Me.PortTypeCombo_Label = New System.Windows.Forms.Label
        Me.IPAddress_CheckBox = New System.Windows.Forms.CheckBox
        Me.Parity_Frame = New System.Windows.Forms.GroupBox
        Me.ParityEven_Option = New System.Windows.Forms.RadioButton
        Me.ParityOdd_Option = New System.Windows.Forms.RadioButton
        Me.ParityNon_Option = New System.Windows.Forms.RadioButton
        Me.Databit_Frame = New System.Windows.Forms.GroupBox
        Me.Databit8_Option = New System.Windows.Forms.RadioButton
        Me.Databit7_Option = New System.Windows.Forms.RadioButton
        Me.Handshake_Check = New System.Windows.Forms.CheckBox
        Me.Baudrate_Frame = New System.Windows.Forms.GroupBox
        Me.Baudrate38400_Option = New System.Windows.Forms.RadioButton
        Me.Baudrate19200_Option = New System.Windows.Forms.RadioButton
        Me.Baudrate9600_Option = New System.Windows.Forms.RadioButton
        Me.Baudrate4800_Option = New System.Windows.Forms.RadioButton
        Me.Baudrate2400_Option = New System.Windows.Forms.RadioButton
        Me.Baudrate1200_Option = New System.Windows.Forms.RadioButton
        Me.Stopbit_Frame = New System.Windows.Forms.GroupBox
        Me.Stopbit2_Option = New System.Windows.Forms.RadioButton
        Me.Stopbit15_Option = New System.Windows.Forms.RadioButton
        Me.Stopbit1_Option = New System.Windows.Forms.RadioButton
        Me.DXFSettings_TabPage = New System.Windows.Forms.TabPage
        Me.GroupBox_comment = New System.Windows.Forms.GroupBox
        Me.PictureBox_CommentColor = New System.Windows.Forms.PictureBox
        Me.Label_commentColor = New System.Windows.Forms.Label
        Me.Label_CommentSpeedUnit = New System.Windows.Forms.Label
        Me.Label_CommentSpeed = New System.Windows.Forms.Label
        Me.TextBox_CommentSpeed = New System.Windows.Forms.TextBox
        Me.Label_CommentPressUnit = New System.Windows.Forms.Label
        Me.Label_CommentPress = New System.Windows.Forms.Label
        Me.TextBox_CommentPress = New System.Windows.Forms.TextBox
        Me.RadioButton_CommentNonPlot = New System.Windows.Forms.RadioButton
        Me.RadioButton_CommentPen = New System.Windows.Forms.RadioButton
        Me.GroupBox_Text = New System.Windows.Forms.GroupBox
        Me.PictureBox_DimLayerColor = New System.Windows.Forms.PictureBox
        Me.PictureBox_TextLayerColor = New System.Windows.Forms.PictureBox
        Me.Label_DimentionColor = New System.Windows.Forms.Label
        Me.Label_TextColor = New System.Windows.Forms.Label
        Me.CheckBox_DimentionDivide = New System.Windows.Forms.CheckBox
        Me.CheckBox_TextDivide = New System.Windows.Forms.CheckBox
        Me.Label_ColorOutPut = New System.Windows.Forms.Label
        Me.Label_ColorCutCondition = New System.Windows.Forms.Label
        Me.Label_DXFdiscription = New System.Windows.Forms.Label
        Me.CheckBox_userColor = New System.Windows.Forms.CheckBox
        Me.CheckBox_Magenta = New System.Windows.Forms.CheckBox
        Me.CheckBox_Blue = New System.Windows.Forms.CheckBox
        Me.CheckBox_Cyan = New System.Windows.Forms.CheckBox
        Me.CheckBox_Green = New System.Windows.Forms.CheckBox
        Me.CheckBox_Yellow = New System.Windows.Forms.CheckBox
        Me.CheckBox_Red = New System.Windows.Forms.CheckBox
        Me.CheckBox_Black = New System.Windows.Forms.CheckBox
        Me.ComboBox_userColor = New System.Windows.Forms.ComboBox
        Me.ComboBox_Magenta = New System.Windows.Forms.ComboBox
        Me.ComboBox_Blue = New System.Windows.Forms.ComboBox
        Me.ComboBox_Cyan = New System.Windows.Forms.ComboBox
        Me.ComboBox_Green = New System.Windows.Forms.ComboBox
        Me.ComboBox_Yellow = New System.Windows.Forms.ComboBox
        Me.ComboBox_Red = New System.Windows.Forms.ComboBox
        Me.ComboBox_Black = New System.Windows.Forms.ComboBox
        Me.PictureBox_userColor = New System.Windows.Forms.PictureBox
        Me.PictureBox_Magenta = New System.Windows.Forms.PictureBox
        Me.PictureBox_Blue = New System.Windows.Forms.PictureBox
        Me.PictureBox_Cyan = New System.Windows.Forms.PictureBox
        Me.PictureBox_Green = New System.Windows.Forms.PictureBox
        Me.PictureBoxYellow = New System.Windows.Forms.PictureBox
        Me.PictureBox_Red = New System.Windows.Forms.PictureBox
        Me.PictureBox_Black = New System.Windows.Forms.PictureBox
        Me.FavSettings = New System.Windows.Forms.DataGridView
        Me.DXFBlack_CutCondID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DXFBlack_OutPut = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DXFRed_CutCondID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DXFRed_OutPut = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DXFYellow_CutCondID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DXFYellow_OutPut = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DXFGreen_CutCondID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DXFGreen_OutPut = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DXFCyan_CutCondID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DXFCyan_OutPut = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DXFBlue_CutCondID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DXFBlue_OutPut = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DXFMagenta_CutCondID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DXFMagenta_OutPut = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DXFOther_Color = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DXFOther_CutCondID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DXFOther_OutPut = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TextLayer_Color = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.TextLayer_Divide = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DimentionLayer_Color = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DimentionLayer_Divide = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Comment_Color = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Comment_OutPut = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Comment_PenSpeed = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Comment_PenPress = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Other_TabPage = New System.Windows.Forms.TabPage
        Me.SettingMenuIconsize = New System.Windows.Forms.GroupBox
        Me.MenuIcon_Large = New System.Windows.Forms.RadioButton
        Me.MenuIcon_small = New System.Windows.Forms.RadioButton
        Me.SettingOutput_Frame = New System.Windows.Forms.GroupBox
        Me.MakeLineDeg_Label = New System.Windows.Forms.Label
        Me.MakeLineDegUnit_Label = New System.Windows.Forms.Label
        Me.MakeLineDeg_Text = New System.Windows.Forms.TextBox
        Me.MakeLineDis_Label = New System.Windows.Forms.Label
        Me.MakeLineDisMicroUnit_Label = New System.Windows.Forms.Label
        Me.MakeLineDis_Text = New System.Windows.Forms.TextBox
        Me.MakeLineDisMUnit_Label = New System.Windows.Forms.Label
        Me.DBBackup_Frame = New System.Windows.Forms.GroupBox
        Me.DBBackup_Check = New System.Windows.Forms.CheckBox
        Me.DBBackupFolder_Text = New System.Windows.Forms.TextBox
        Me.DBBackupFolder_Label = New System.Windows.Forms.Label
        Me.SettingReadDXF_Frame = New System.Windows.Forms.GroupBox
        Me.SamePointWidth_Label = New System.Windows.Forms.Label
        Me.SamePointWidth_Text = New System.Windows.Forms.TextBox
        Me.SamePointWidthMUnit_Label = New System.Windows.Forms.Label
        Me.SamePointWidthMicroUnit_Label = New System.Windows.Forms.Label
        Me.SSTab1.SuspendLayout()
        Me.PlotterSetting_TabPage.SuspendLayout()
        Me.ZPosSetMethod_Frame.SuspendLayout()
        CType(Me.ZPosSetMethod_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.OriginSelect_Frame.SuspendLayout()
        Me.UsePlotter_Frame.SuspendLayout()
        Me.ValidOutputArea_Frame.SuspendLayout()
        Me.CommunicationSetting_TabPage.SuspendLayout()
        Me.Parity_Frame.SuspendLayout()
        Me.Databit_Frame.SuspendLayout()
        Me.Baudrate_Frame.SuspendLayout()
        Me.Stopbit_Frame.SuspendLayout()
        Me.DXFSettings_TabPage.SuspendLayout()
        Me.GroupBox_comment.SuspendLayout()
        CType(Me.PictureBox_CommentColor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_Text.SuspendLayout()
        CType(Me.PictureBox_DimLayerColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_TextLayerColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_userColor, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Magenta, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Blue, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Cyan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Green, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBoxYellow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Red, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Black, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.FavSettings, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Other_TabPage.SuspendLayout()
        Me.SettingMenuIconsize.SuspendLayout()
        Me.SettingOutput_Frame.SuspendLayout()
        Me.DBBackup_Frame.SuspendLayout()
        Me.SettingReadDXF_Frame.SuspendLayout()
        Me.SuspendLayout()
        '
        'Cancel_Button
        '
        Me.Cancel_Button.BackColor = System.Drawing.SystemColors.Control
        Me.Cancel_Button.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Cancel_Button.Location = New System.Drawing.Point(312, 399)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cancel_Button.Size = New System.Drawing.Size(97, 41)
        Me.Cancel_Button.TabIndex = 2
        Me.Cancel_Button.Text = "ｷｬﾝｾﾙ"
        Me.Cancel_Button.UseVisualStyleBackColor = False
        '
        'OK_Button
        '
        Me.OK_Button.BackColor = System.Drawing.SystemColors.Control
        Me.OK_Button.Cursor = System.Windows.Forms.Cursors.Default
        Me.OK_Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OK_Button.Location = New System.Drawing.Point(128, 399)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OK_Button.Size = New System.Drawing.Size(97, 41)
        Me.OK_Button.TabIndex = 1
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me.PlotterSetting_TabPage)
        Me.SSTab1.Controls.Add(Me.CommunicationSetting_TabPage)
        Me.SSTab1.Controls.Add(Me.DXFSettings_TabPage)
        Me.SSTab1.Controls.Add(Me.Other_TabPage)
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(8, 16)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 1
        Me.SSTab1.Size = New System.Drawing.Size(521, 377)
        Me.SSTab1.TabIndex = 0
        '
        'PlotterSetting_TabPage
        '
        Me.PlotterSetting_TabPage.Controls.Add(Me.ZPosSetMethod_Frame)
        Me.PlotterSetting_TabPage.Controls.Add(Me.ToolSet_Button)
        Me.PlotterSetting_TabPage.Controls.Add(Me.OriginSelect_Frame)
        Me.PlotterSetting_TabPage.Controls.Add(Me.UsePlotter_Frame)
        Me.PlotterSetting_TabPage.Controls.Add(Me.ValidOutputArea_Frame)
        Me.PlotterSetting_TabPage.Location = New System.Drawing.Point(4, 22)
        Me.PlotterSetting_TabPage.Name = "PlotterSetting_TabPage"
        Me.PlotterSetting_TabPage.Size = New System.Drawing.Size(513, 351)
        Me.PlotterSetting_TabPage.TabIndex = 0
        Me.PlotterSetting_TabPage.Text = "プロッタ設定"
        '
        'ZPosSetMethod_Frame
        '
        Me.ZPosSetMethod_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.ZPosSetMethod_Frame.Controls.Add(Me.ZPosSetFeltTop0_RadioButton)
        Me.ZPosSetMethod_Frame.Controls.Add(Me.ZPosSetMediaTop0_RadioButton)
        Me.ZPosSetMethod_Frame.Controls.Add(Me.ZPosSetMethod_PictureBox)
        Me.ZPosSetMethod_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZPosSetMethod_Frame.Location = New System.Drawing.Point(232, 7)
        Me.ZPosSetMethod_Frame.Name = "ZPosSetMethod_Frame"
        Me.ZPosSetMethod_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.ZPosSetMethod_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZPosSetMethod_Frame.Size = New System.Drawing.Size(260, 184)
        Me.ZPosSetMethod_Frame.TabIndex = 42
        Me.ZPosSetMethod_Frame.TabStop = False
        Me.ZPosSetMethod_Frame.Text = "Z指定方法"
        '
        'ZPosSetFeltTop0_RadioButton
        '
        Me.ZPosSetFeltTop0_RadioButton.AutoSize = True
        Me.ZPosSetFeltTop0_RadioButton.BackColor = System.Drawing.SystemColors.Control
        Me.ZPosSetFeltTop0_RadioButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ZPosSetFeltTop0_RadioButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZPosSetFeltTop0_RadioButton.Location = New System.Drawing.Point(8, 44)
        Me.ZPosSetFeltTop0_RadioButton.Name = "ZPosSetFeltTop0_RadioButton"
        Me.ZPosSetFeltTop0_RadioButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZPosSetFeltTop0_RadioButton.Size = New System.Drawing.Size(96, 16)
        Me.ZPosSetFeltTop0_RadioButton.TabIndex = 2
        Me.ZPosSetFeltTop0_RadioButton.Text = "フェルト上面が0"
        Me.ZPosSetFeltTop0_RadioButton.UseVisualStyleBackColor = False
        '
        'ZPosSetMediaTop0_RadioButton
        '
        Me.ZPosSetMediaTop0_RadioButton.AutoSize = True
        Me.ZPosSetMediaTop0_RadioButton.BackColor = System.Drawing.SystemColors.Control
        Me.ZPosSetMediaTop0_RadioButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.ZPosSetMediaTop0_RadioButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ZPosSetMediaTop0_RadioButton.Location = New System.Drawing.Point(8, 22)
        Me.ZPosSetMediaTop0_RadioButton.Name = "ZPosSetMediaTop0_RadioButton"
        Me.ZPosSetMediaTop0_RadioButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZPosSetMediaTop0_RadioButton.Size = New System.Drawing.Size(97, 16)
        Me.ZPosSetMediaTop0_RadioButton.TabIndex = 1
        Me.ZPosSetMediaTop0_RadioButton.Text = "メディア上面が0"
        Me.ZPosSetMediaTop0_RadioButton.UseVisualStyleBackColor = False
        '
        'ZPosSetMethod_PictureBox
        '
        Me.ZPosSetMethod_PictureBox.Image = My.Resources.Resources.SetupDialog_ZPosSetFeltTop0
        Me.ZPosSetMethod_PictureBox.Location = New System.Drawing.Point(8, 66)
        Me.ZPosSetMethod_PictureBox.Name = "ZPosSetMethod_PictureBox"
        Me.ZPosSetMethod_PictureBox.Size = New System.Drawing.Size(240, 100)
        Me.ZPosSetMethod_PictureBox.TabIndex = 0
        Me.ZPosSetMethod_PictureBox.TabStop = False
        '
        'ToolSet_Button
        '
        Me.ToolSet_Button.BackColor = System.Drawing.SystemColors.Control
        Me.ToolSet_Button.Cursor = System.Windows.Forms.Cursors.Default
        Me.ToolSet_Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ToolSet_Button.Location = New System.Drawing.Point(40, 217)
        Me.ToolSet_Button.Name = "ToolSet_Button"
        Me.ToolSet_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ToolSet_Button.Size = New System.Drawing.Size(121, 33)
        Me.ToolSet_Button.TabIndex = 4
        Me.ToolSet_Button.Text = "ツール設定"
        Me.ToolSet_Button.UseVisualStyleBackColor = False
        '
        'OriginSelect_Frame
        '
        Me.OriginSelect_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.OriginSelect_Frame.Controls.Add(Me.OriginSelectCenter_Radio)
        Me.OriginSelect_Frame.Controls.Add(Me.OriginSelectPlotterOrigin_Radio)
        Me.OriginSelect_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OriginSelect_Frame.Location = New System.Drawing.Point(232, 201)
        Me.OriginSelect_Frame.Name = "OriginSelect_Frame"
        Me.OriginSelect_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.OriginSelect_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OriginSelect_Frame.Size = New System.Drawing.Size(260, 57)
        Me.OriginSelect_Frame.TabIndex = 5
        Me.OriginSelect_Frame.TabStop = False
        Me.OriginSelect_Frame.Text = "原点補正"
        '
        'OriginSelectCenter_Radio
        '
        Me.OriginSelectCenter_Radio.AutoSize = True
        Me.OriginSelectCenter_Radio.BackColor = System.Drawing.SystemColors.Control
        Me.OriginSelectCenter_Radio.Cursor = System.Windows.Forms.Cursors.Default
        Me.OriginSelectCenter_Radio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OriginSelectCenter_Radio.Location = New System.Drawing.Point(152, 24)
        Me.OriginSelectCenter_Radio.Name = "OriginSelectCenter_Radio"
        Me.OriginSelectCenter_Radio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OriginSelectCenter_Radio.Size = New System.Drawing.Size(47, 16)
        Me.OriginSelectCenter_Radio.TabIndex = 1
        Me.OriginSelectCenter_Radio.Text = "中央"
        Me.OriginSelectCenter_Radio.UseVisualStyleBackColor = False
        '
        'OriginSelectPlotterOrigin_Radio
        '
        Me.OriginSelectPlotterOrigin_Radio.AutoSize = True
        Me.OriginSelectPlotterOrigin_Radio.BackColor = System.Drawing.SystemColors.Control
        Me.OriginSelectPlotterOrigin_Radio.Cursor = System.Windows.Forms.Cursors.Default
        Me.OriginSelectPlotterOrigin_Radio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OriginSelectPlotterOrigin_Radio.Location = New System.Drawing.Point(16, 24)
        Me.OriginSelectPlotterOrigin_Radio.Name = "OriginSelectPlotterOrigin_Radio"
        Me.OriginSelectPlotterOrigin_Radio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OriginSelectPlotterOrigin_Radio.Size = New System.Drawing.Size(47, 16)
        Me.OriginSelectPlotterOrigin_Radio.TabIndex = 0
        Me.OriginSelectPlotterOrigin_Radio.Text = "左下"
        Me.OriginSelectPlotterOrigin_Radio.UseVisualStyleBackColor = False
        '
        'UsePlotter_Frame
        '
        Me.UsePlotter_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.UsePlotter_Frame.Controls.Add(Me.UsePlotter_Combo)
        Me.UsePlotter_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.UsePlotter_Frame.Location = New System.Drawing.Point(24, 7)
        Me.UsePlotter_Frame.Name = "UsePlotter_Frame"
        Me.UsePlotter_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.UsePlotter_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UsePlotter_Frame.Size = New System.Drawing.Size(185, 57)
        Me.UsePlotter_Frame.TabIndex = 0
        Me.UsePlotter_Frame.TabStop = False
        Me.UsePlotter_Frame.Text = "通常使うプロッタ"
        '
        'UsePlotter_Combo
        '
        Me.UsePlotter_Combo.BackColor = System.Drawing.SystemColors.Window
        Me.UsePlotter_Combo.Cursor = System.Windows.Forms.Cursors.Default
        Me.UsePlotter_Combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.UsePlotter_Combo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.UsePlotter_Combo.Location = New System.Drawing.Point(16, 24)
        Me.UsePlotter_Combo.Name = "UsePlotter_Combo"
        Me.UsePlotter_Combo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.UsePlotter_Combo.Size = New System.Drawing.Size(150, 20)
        Me.UsePlotter_Combo.TabIndex = 0
        '
        'ValidOutputArea_Frame
        '
        Me.ValidOutputArea_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.ValidOutputArea_Frame.Controls.Add(Me.ValidOutputAreaReSet_Button)
        Me.ValidOutputArea_Frame.Controls.Add(Me.ValidOutputAreaY_Text)
        Me.ValidOutputArea_Frame.Controls.Add(Me.ValidOutputAreaX_Text)
        Me.ValidOutputArea_Frame.Controls.Add(Me.ValidOutputAreaY_Label)
        Me.ValidOutputArea_Frame.Controls.Add(Me.ValidOutputAreaYUnit_Label)
        Me.ValidOutputArea_Frame.Controls.Add(Me.ValidOutputAreaXUnit_Label)
        Me.ValidOutputArea_Frame.Controls.Add(Me.ValidOutputAreaX_Label)
        Me.ValidOutputArea_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ValidOutputArea_Frame.Location = New System.Drawing.Point(24, 70)
        Me.ValidOutputArea_Frame.Name = "ValidOutputArea_Frame"
        Me.ValidOutputArea_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.ValidOutputArea_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ValidOutputArea_Frame.Size = New System.Drawing.Size(185, 121)
        Me.ValidOutputArea_Frame.TabIndex = 3
        Me.ValidOutputArea_Frame.TabStop = False
        Me.ValidOutputArea_Frame.Text = "有効作図範囲"
        '
        'ValidOutputAreaReSet_Button
        '
        Me.ValidOutputAreaReSet_Button.BackColor = System.Drawing.SystemColors.Control
        Me.ValidOutputAreaReSet_Button.Cursor = System.Windows.Forms.Cursors.Default
        Me.ValidOutputAreaReSet_Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ValidOutputAreaReSet_Button.Location = New System.Drawing.Point(56, 88)
        Me.ValidOutputAreaReSet_Button.Name = "ValidOutputAreaReSet_Button"
        Me.ValidOutputAreaReSet_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ValidOutputAreaReSet_Button.Size = New System.Drawing.Size(81, 26)
        Me.ValidOutputAreaReSet_Button.TabIndex = 6
        Me.ValidOutputAreaReSet_Button.TabStop = False
        Me.ValidOutputAreaReSet_Button.Text = "元に戻す"
        Me.ValidOutputAreaReSet_Button.UseVisualStyleBackColor = False
        '
        'ValidOutputAreaY_Text
        '
        Me.ValidOutputAreaY_Text.BackColor = System.Drawing.SystemColors.Window
        Me.ValidOutputAreaY_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ValidOutputAreaY_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ValidOutputAreaY_Text.Location = New System.Drawing.Point(48, 61)
        Me.ValidOutputAreaY_Text.MaxLength = 0
        Me.ValidOutputAreaY_Text.Multiline = True
        Me.ValidOutputAreaY_Text.Name = "ValidOutputAreaY_Text"
        Me.ValidOutputAreaY_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ValidOutputAreaY_Text.Size = New System.Drawing.Size(89, 19)
        Me.ValidOutputAreaY_Text.TabIndex = 4
        Me.ValidOutputAreaY_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ValidOutputAreaX_Text
        '
        Me.ValidOutputAreaX_Text.BackColor = System.Drawing.SystemColors.Window
        Me.ValidOutputAreaX_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ValidOutputAreaX_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ValidOutputAreaX_Text.Location = New System.Drawing.Point(48, 29)
        Me.ValidOutputAreaX_Text.MaxLength = 0
        Me.ValidOutputAreaX_Text.Multiline = True
        Me.ValidOutputAreaX_Text.Name = "ValidOutputAreaX_Text"
        Me.ValidOutputAreaX_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ValidOutputAreaX_Text.Size = New System.Drawing.Size(89, 19)
        Me.ValidOutputAreaX_Text.TabIndex = 1
        Me.ValidOutputAreaX_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'ValidOutputAreaY_Label
        '
        Me.ValidOutputAreaY_Label.BackColor = System.Drawing.SystemColors.Control
        Me.ValidOutputAreaY_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.ValidOutputAreaY_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ValidOutputAreaY_Label.Location = New System.Drawing.Point(3, 61)
        Me.ValidOutputAreaY_Label.Name = "ValidOutputAreaY_Label"
        Me.ValidOutputAreaY_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ValidOutputAreaY_Label.Size = New System.Drawing.Size(39, 19)
        Me.ValidOutputAreaY_Label.TabIndex = 3
        Me.ValidOutputAreaY_Label.Text = "Y:"
        Me.ValidOutputAreaY_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ValidOutputAreaYUnit_Label
        '
        Me.ValidOutputAreaYUnit_Label.AutoSize = True
        Me.ValidOutputAreaYUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.ValidOutputAreaYUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.ValidOutputAreaYUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ValidOutputAreaYUnit_Label.Location = New System.Drawing.Point(143, 68)
        Me.ValidOutputAreaYUnit_Label.Name = "ValidOutputAreaYUnit_Label"
        Me.ValidOutputAreaYUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ValidOutputAreaYUnit_Label.Size = New System.Drawing.Size(23, 12)
        Me.ValidOutputAreaYUnit_Label.TabIndex = 5
        Me.ValidOutputAreaYUnit_Label.Text = "mm"
        '
        'ValidOutputAreaXUnit_Label
        '
        Me.ValidOutputAreaXUnit_Label.AutoSize = True
        Me.ValidOutputAreaXUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.ValidOutputAreaXUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.ValidOutputAreaXUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ValidOutputAreaXUnit_Label.Location = New System.Drawing.Point(143, 36)
        Me.ValidOutputAreaXUnit_Label.Name = "ValidOutputAreaXUnit_Label"
        Me.ValidOutputAreaXUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ValidOutputAreaXUnit_Label.Size = New System.Drawing.Size(23, 12)
        Me.ValidOutputAreaXUnit_Label.TabIndex = 2
        Me.ValidOutputAreaXUnit_Label.Text = "mm"
        '
        'ValidOutputAreaX_Label
        '
        Me.ValidOutputAreaX_Label.BackColor = System.Drawing.SystemColors.Control
        Me.ValidOutputAreaX_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.ValidOutputAreaX_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ValidOutputAreaX_Label.Location = New System.Drawing.Point(5, 29)
        Me.ValidOutputAreaX_Label.Name = "ValidOutputAreaX_Label"
        Me.ValidOutputAreaX_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ValidOutputAreaX_Label.Size = New System.Drawing.Size(37, 19)
        Me.ValidOutputAreaX_Label.TabIndex = 0
        Me.ValidOutputAreaX_Label.Text = "X:"
        Me.ValidOutputAreaX_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CommunicationSetting_TabPage
        '
        Me.CommunicationSetting_TabPage.BackColor = System.Drawing.SystemColors.Control
        Me.CommunicationSetting_TabPage.Controls.Add(Me.PortName_Combo)
        Me.CommunicationSetting_TabPage.Controls.Add(Me.PortName_Label)
        Me.CommunicationSetting_TabPage.Controls.Add(Me.PortType_Combo)
        Me.CommunicationSetting_TabPage.Controls.Add(Me.IPAddress_TextBox)
        Me.CommunicationSetting_TabPage.Controls.Add(Me.PortTypeCombo_Label)
        Me.CommunicationSetting_TabPage.Controls.Add(Me.IPAddress_CheckBox)
        Me.CommunicationSetting_TabPage.Controls.Add(Me.Parity_Frame)
        Me.CommunicationSetting_TabPage.Controls.Add(Me.Databit_Frame)
        Me.CommunicationSetting_TabPage.Controls.Add(Me.Handshake_Check)
        Me.CommunicationSetting_TabPage.Controls.Add(Me.Baudrate_Frame)
        Me.CommunicationSetting_TabPage.Controls.Add(Me.Stopbit_Frame)
        Me.CommunicationSetting_TabPage.Location = New System.Drawing.Point(4, 22)
        Me.CommunicationSetting_TabPage.Name = "CommunicationSetting_TabPage"
        Me.CommunicationSetting_TabPage.Size = New System.Drawing.Size(513, 351)
        Me.CommunicationSetting_TabPage.TabIndex = 4
        Me.CommunicationSetting_TabPage.Text = "通信条件"
        '
        'PortName_Combo
        '
        Me.PortName_Combo.BackColor = System.Drawing.SystemColors.Window
        Me.PortName_Combo.Cursor = System.Windows.Forms.Cursors.Default
        Me.PortName_Combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PortName_Combo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PortName_Combo.Items.AddRange(New Object() {"Combo1"})
        Me.PortName_Combo.Location = New System.Drawing.Point(168, 59)
        Me.PortName_Combo.Name = "PortName_Combo"
        Me.PortName_Combo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PortName_Combo.Size = New System.Drawing.Size(187, 20)
        Me.PortName_Combo.TabIndex = 0
        '
        'PortName_Label
        '
        Me.PortName_Label.AutoSize = True
        Me.PortName_Label.BackColor = System.Drawing.SystemColors.Control
        Me.PortName_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.PortName_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PortName_Label.Location = New System.Drawing.Point(22, 62)
        Me.PortName_Label.Name = "PortName_Label"
        Me.PortName_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PortName_Label.Size = New System.Drawing.Size(57, 12)
        Me.PortName_Label.TabIndex = 45
        Me.PortName_Label.Text = "使用ポート"
        '
        'PortType_Combo
        '
        Me.PortType_Combo.BackColor = System.Drawing.SystemColors.Window
        Me.PortType_Combo.Cursor = System.Windows.Forms.Cursors.Default
        Me.PortType_Combo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PortType_Combo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PortType_Combo.Items.AddRange(New Object() {"Combo1"})
        Me.PortType_Combo.Location = New System.Drawing.Point(168, 20)
        Me.PortType_Combo.Name = "PortType_Combo"
        Me.PortType_Combo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PortType_Combo.Size = New System.Drawing.Size(97, 20)
        Me.PortType_Combo.TabIndex = 0
        '
        'IPAddress_TextBox
        '
        Me.IPAddress_TextBox.Location = New System.Drawing.Point(24, 127)
        Me.IPAddress_TextBox.Name = "IPAddress_TextBox"
        Me.IPAddress_TextBox.Size = New System.Drawing.Size(199, 19)
        Me.IPAddress_TextBox.TabIndex = 44
        '
        'PortTypeCombo_Label
        '
        Me.PortTypeCombo_Label.AutoSize = True
        Me.PortTypeCombo_Label.BackColor = System.Drawing.SystemColors.Control
        Me.PortTypeCombo_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.PortTypeCombo_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PortTypeCombo_Label.Location = New System.Drawing.Point(22, 23)
        Me.PortTypeCombo_Label.Name = "PortTypeCombo_Label"
        Me.PortTypeCombo_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PortTypeCombo_Label.Size = New System.Drawing.Size(53, 12)
        Me.PortTypeCombo_Label.TabIndex = 42
        Me.PortTypeCombo_Label.Text = "接続方法"
        '
        'IPAddress_CheckBox
        '
        Me.IPAddress_CheckBox.AutoSize = True
        Me.IPAddress_CheckBox.Location = New System.Drawing.Point(24, 103)
        Me.IPAddress_CheckBox.Name = "IPAddress_CheckBox"
        Me.IPAddress_CheckBox.Size = New System.Drawing.Size(118, 16)
        Me.IPAddress_CheckBox.TabIndex = 43
        Me.IPAddress_CheckBox.Text = "IPアドレス直接指定"
        Me.IPAddress_CheckBox.UseVisualStyleBackColor = True
        '
        'Parity_Frame
        '
        Me.Parity_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.Parity_Frame.Controls.Add(Me.ParityEven_Option)
        Me.Parity_Frame.Controls.Add(Me.ParityOdd_Option)
        Me.Parity_Frame.Controls.Add(Me.ParityNon_Option)
        Me.Parity_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Parity_Frame.Location = New System.Drawing.Point(350, 127)
        Me.Parity_Frame.Name = "Parity_Frame"
        Me.Parity_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.Parity_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Parity_Frame.Size = New System.Drawing.Size(139, 81)
        Me.Parity_Frame.TabIndex = 6
        Me.Parity_Frame.TabStop = False
        Me.Parity_Frame.Text = "パリティ"
        '
        'ParityEven_Option
        '
        Me.ParityEven_Option.BackColor = System.Drawing.SystemColors.Control
        Me.ParityEven_Option.Cursor = System.Windows.Forms.Cursors.Default
        Me.ParityEven_Option.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ParityEven_Option.Location = New System.Drawing.Point(16, 56)
        Me.ParityEven_Option.Name = "ParityEven_Option"
        Me.ParityEven_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ParityEven_Option.Size = New System.Drawing.Size(121, 18)
        Me.ParityEven_Option.TabIndex = 2
        Me.ParityEven_Option.Text = "偶数パリティ"
        Me.ParityEven_Option.UseVisualStyleBackColor = False
        '
        'ParityOdd_Option
        '
        Me.ParityOdd_Option.BackColor = System.Drawing.SystemColors.Control
        Me.ParityOdd_Option.Cursor = System.Windows.Forms.Cursors.Default
        Me.ParityOdd_Option.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ParityOdd_Option.Location = New System.Drawing.Point(16, 40)
        Me.ParityOdd_Option.Name = "ParityOdd_Option"
        Me.ParityOdd_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ParityOdd_Option.Size = New System.Drawing.Size(121, 18)
        Me.ParityOdd_Option.TabIndex = 1
        Me.ParityOdd_Option.Text = "奇数パリティ"
        Me.ParityOdd_Option.UseVisualStyleBackColor = False
        '
        'ParityNon_Option
        '
        Me.ParityNon_Option.BackColor = System.Drawing.SystemColors.Control
        Me.ParityNon_Option.Cursor = System.Windows.Forms.Cursors.Default
        Me.ParityNon_Option.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ParityNon_Option.Location = New System.Drawing.Point(16, 24)
        Me.ParityNon_Option.Name = "ParityNon_Option"
        Me.ParityNon_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ParityNon_Option.Size = New System.Drawing.Size(81, 18)
        Me.ParityNon_Option.TabIndex = 0
        Me.ParityNon_Option.Text = "なし"
        Me.ParityNon_Option.UseVisualStyleBackColor = False
        '
        'Databit_Frame
        '
        Me.Databit_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.Databit_Frame.Controls.Add(Me.Databit8_Option)
        Me.Databit_Frame.Controls.Add(Me.Databit7_Option)
        Me.Databit_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Databit_Frame.Location = New System.Drawing.Point(187, 215)
        Me.Databit_Frame.Name = "Databit_Frame"
        Me.Databit_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.Databit_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Databit_Frame.Size = New System.Drawing.Size(139, 65)
        Me.Databit_Frame.TabIndex = 4
        Me.Databit_Frame.TabStop = False
        Me.Databit_Frame.Text = "データビット"
        '
        'Databit8_Option
        '
        Me.Databit8_Option.BackColor = System.Drawing.SystemColors.Control
        Me.Databit8_Option.Cursor = System.Windows.Forms.Cursors.Default
        Me.Databit8_Option.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Databit8_Option.Location = New System.Drawing.Point(16, 40)
        Me.Databit8_Option.Name = "Databit8_Option"
        Me.Databit8_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Databit8_Option.Size = New System.Drawing.Size(73, 18)
        Me.Databit8_Option.TabIndex = 1
        Me.Databit8_Option.Text = "8"
        Me.Databit8_Option.UseVisualStyleBackColor = False
        '
        'Databit7_Option
        '
        Me.Databit7_Option.BackColor = System.Drawing.SystemColors.Control
        Me.Databit7_Option.Cursor = System.Windows.Forms.Cursors.Default
        Me.Databit7_Option.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Databit7_Option.Location = New System.Drawing.Point(16, 24)
        Me.Databit7_Option.Name = "Databit7_Option"
        Me.Databit7_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Databit7_Option.Size = New System.Drawing.Size(81, 18)
        Me.Databit7_Option.TabIndex = 0
        Me.Databit7_Option.Text = "7"
        Me.Databit7_Option.UseVisualStyleBackColor = False
        '
        'Handshake_Check
        '
        Me.Handshake_Check.BackColor = System.Drawing.SystemColors.Control
        Me.Handshake_Check.Cursor = System.Windows.Forms.Cursors.Default
        Me.Handshake_Check.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Handshake_Check.Location = New System.Drawing.Point(350, 215)
        Me.Handshake_Check.Name = "Handshake_Check"
        Me.Handshake_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Handshake_Check.Size = New System.Drawing.Size(158, 42)
        Me.Handshake_Check.TabIndex = 5
        Me.Handshake_Check.Text = "XON/XOFFフロー制御"
        Me.Handshake_Check.UseVisualStyleBackColor = False
        '
        'Baudrate_Frame
        '
        Me.Baudrate_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.Baudrate_Frame.Controls.Add(Me.Baudrate38400_Option)
        Me.Baudrate_Frame.Controls.Add(Me.Baudrate19200_Option)
        Me.Baudrate_Frame.Controls.Add(Me.Baudrate9600_Option)
        Me.Baudrate_Frame.Controls.Add(Me.Baudrate4800_Option)
        Me.Baudrate_Frame.Controls.Add(Me.Baudrate2400_Option)
        Me.Baudrate_Frame.Controls.Add(Me.Baudrate1200_Option)
        Me.Baudrate_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Baudrate_Frame.Location = New System.Drawing.Point(24, 127)
        Me.Baudrate_Frame.Name = "Baudrate_Frame"
        Me.Baudrate_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.Baudrate_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Baudrate_Frame.Size = New System.Drawing.Size(139, 153)
        Me.Baudrate_Frame.TabIndex = 2
        Me.Baudrate_Frame.TabStop = False
        Me.Baudrate_Frame.Text = "ボーレート"
        '
        'Baudrate38400_Option
        '
        Me.Baudrate38400_Option.BackColor = System.Drawing.SystemColors.Control
        Me.Baudrate38400_Option.Cursor = System.Windows.Forms.Cursors.Default
        Me.Baudrate38400_Option.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Baudrate38400_Option.Location = New System.Drawing.Point(16, 105)
        Me.Baudrate38400_Option.Name = "Baudrate38400_Option"
        Me.Baudrate38400_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Baudrate38400_Option.Size = New System.Drawing.Size(81, 18)
        Me.Baudrate38400_Option.TabIndex = 5
        Me.Baudrate38400_Option.Text = "38400"
        Me.Baudrate38400_Option.UseVisualStyleBackColor = False
        '
        'Baudrate19200_Option
        '
        Me.Baudrate19200_Option.BackColor = System.Drawing.SystemColors.Control
        Me.Baudrate19200_Option.Cursor = System.Windows.Forms.Cursors.Default
        Me.Baudrate19200_Option.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Baudrate19200_Option.Location = New System.Drawing.Point(16, 88)
        Me.Baudrate19200_Option.Name = "Baudrate19200_Option"
        Me.Baudrate19200_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Baudrate19200_Option.Size = New System.Drawing.Size(81, 18)
        Me.Baudrate19200_Option.TabIndex = 4
        Me.Baudrate19200_Option.Text = "19200"
        Me.Baudrate19200_Option.UseVisualStyleBackColor = False
        '
        'Baudrate9600_Option
        '
        Me.Baudrate9600_Option.BackColor = System.Drawing.SystemColors.Control
        Me.Baudrate9600_Option.Cursor = System.Windows.Forms.Cursors.Default
        Me.Baudrate9600_Option.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Baudrate9600_Option.Location = New System.Drawing.Point(16, 72)
        Me.Baudrate9600_Option.Name = "Baudrate9600_Option"
        Me.Baudrate9600_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Baudrate9600_Option.Size = New System.Drawing.Size(81, 18)
        Me.Baudrate9600_Option.TabIndex = 3
        Me.Baudrate9600_Option.Text = "9600"
        Me.Baudrate9600_Option.UseVisualStyleBackColor = False
        '
        'Baudrate4800_Option
        '
        Me.Baudrate4800_Option.BackColor = System.Drawing.SystemColors.Control
        Me.Baudrate4800_Option.Cursor = System.Windows.Forms.Cursors.Default
        Me.Baudrate4800_Option.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Baudrate4800_Option.Location = New System.Drawing.Point(16, 56)
        Me.Baudrate4800_Option.Name = "Baudrate4800_Option"
        Me.Baudrate4800_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Baudrate4800_Option.Size = New System.Drawing.Size(81, 18)
        Me.Baudrate4800_Option.TabIndex = 2
        Me.Baudrate4800_Option.Text = "4800"
        Me.Baudrate4800_Option.UseVisualStyleBackColor = False
        '
        'Baudrate2400_Option
        '
        Me.Baudrate2400_Option.BackColor = System.Drawing.SystemColors.Control
        Me.Baudrate2400_Option.Cursor = System.Windows.Forms.Cursors.Default
        Me.Baudrate2400_Option.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Baudrate2400_Option.Location = New System.Drawing.Point(16, 40)
        Me.Baudrate2400_Option.Name = "Baudrate2400_Option"
        Me.Baudrate2400_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Baudrate2400_Option.Size = New System.Drawing.Size(81, 18)
        Me.Baudrate2400_Option.TabIndex = 1
        Me.Baudrate2400_Option.Text = "2400"
        Me.Baudrate2400_Option.UseVisualStyleBackColor = False
        '
        'Baudrate1200_Option
        '
        Me.Baudrate1200_Option.BackColor = System.Drawing.SystemColors.Control
        Me.Baudrate1200_Option.Cursor = System.Windows.Forms.Cursors.Default
        Me.Baudrate1200_Option.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Baudrate1200_Option.Location = New System.Drawing.Point(16, 24)
        Me.Baudrate1200_Option.Name = "Baudrate1200_Option"
        Me.Baudrate1200_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Baudrate1200_Option.Size = New System.Drawing.Size(81, 18)
        Me.Baudrate1200_Option.TabIndex = 0
        Me.Baudrate1200_Option.Text = "1200"
        Me.Baudrate1200_Option.UseVisualStyleBackColor = False
        '
        'Stopbit_Frame
        '
        Me.Stopbit_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.Stopbit_Frame.Controls.Add(Me.Stopbit2_Option)
        Me.Stopbit_Frame.Controls.Add(Me.Stopbit15_Option)
        Me.Stopbit_Frame.Controls.Add(Me.Stopbit1_Option)
        Me.Stopbit_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Stopbit_Frame.Location = New System.Drawing.Point(187, 127)
        Me.Stopbit_Frame.Name = "Stopbit_Frame"
        Me.Stopbit_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.Stopbit_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Stopbit_Frame.Size = New System.Drawing.Size(139, 81)
        Me.Stopbit_Frame.TabIndex = 3
        Me.Stopbit_Frame.TabStop = False
        Me.Stopbit_Frame.Text = "ストップビット"
        '
        'Stopbit2_Option
        '
        Me.Stopbit2_Option.BackColor = System.Drawing.SystemColors.Control
        Me.Stopbit2_Option.Cursor = System.Windows.Forms.Cursors.Default
        Me.Stopbit2_Option.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Stopbit2_Option.Location = New System.Drawing.Point(16, 56)
        Me.Stopbit2_Option.Name = "Stopbit2_Option"
        Me.Stopbit2_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Stopbit2_Option.Size = New System.Drawing.Size(89, 18)
        Me.Stopbit2_Option.TabIndex = 2
        Me.Stopbit2_Option.Text = "2"
        Me.Stopbit2_Option.UseVisualStyleBackColor = False
        '
        'Stopbit15_Option
        '
        Me.Stopbit15_Option.BackColor = System.Drawing.SystemColors.Control
        Me.Stopbit15_Option.Cursor = System.Windows.Forms.Cursors.Default
        Me.Stopbit15_Option.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Stopbit15_Option.Location = New System.Drawing.Point(16, 40)
        Me.Stopbit15_Option.Name = "Stopbit15_Option"
        Me.Stopbit15_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Stopbit15_Option.Size = New System.Drawing.Size(89, 18)
        Me.Stopbit15_Option.TabIndex = 1
        Me.Stopbit15_Option.Text = "1.5"
        Me.Stopbit15_Option.UseVisualStyleBackColor = False
        '
        'Stopbit1_Option
        '
        Me.Stopbit1_Option.BackColor = System.Drawing.SystemColors.Control
        Me.Stopbit1_Option.Cursor = System.Windows.Forms.Cursors.Default
        Me.Stopbit1_Option.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Stopbit1_Option.Location = New System.Drawing.Point(16, 24)
        Me.Stopbit1_Option.Name = "Stopbit1_Option"
        Me.Stopbit1_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Stopbit1_Option.Size = New System.Drawing.Size(89, 18)
        Me.Stopbit1_Option.TabIndex = 0
        Me.Stopbit1_Option.Text = "1"
        Me.Stopbit1_Option.UseVisualStyleBackColor = False
        '
        'DXFSettings_TabPage
        '
        Me.DXFSettings_TabPage.BackColor = System.Drawing.SystemColors.Control
        Me.DXFSettings_TabPage.Controls.Add(Me.GroupBox_comment)
        Me.DXFSettings_TabPage.Controls.Add(Me.GroupBox_Text)
        Me.DXFSettings_TabPage.Controls.Add(Me.Label_ColorOutPut)
        Me.DXFSettings_TabPage.Controls.Add(Me.Label_ColorCutCondition)
        Me.DXFSettings_TabPage.Controls.Add(Me.Label_DXFdiscription)
        Me.DXFSettings_TabPage.Controls.Add(Me.CheckBox_userColor)
        Me.DXFSettings_TabPage.Controls.Add(Me.CheckBox_Magenta)
        Me.DXFSettings_TabPage.Controls.Add(Me.CheckBox_Blue)
        Me.DXFSettings_TabPage.Controls.Add(Me.CheckBox_Cyan)
        Me.DXFSettings_TabPage.Controls.Add(Me.CheckBox_Green)
        Me.DXFSettings_TabPage.Controls.Add(Me.CheckBox_Yellow)
        Me.DXFSettings_TabPage.Controls.Add(Me.CheckBox_Red)
        Me.DXFSettings_TabPage.Controls.Add(Me.CheckBox_Black)
        Me.DXFSettings_TabPage.Controls.Add(Me.ComboBox_userColor)
        Me.DXFSettings_TabPage.Controls.Add(Me.ComboBox_Magenta)
        Me.DXFSettings_TabPage.Controls.Add(Me.ComboBox_Blue)
        Me.DXFSettings_TabPage.Controls.Add(Me.ComboBox_Cyan)
        Me.DXFSettings_TabPage.Controls.Add(Me.ComboBox_Green)
        Me.DXFSettings_TabPage.Controls.Add(Me.ComboBox_Yellow)
        Me.DXFSettings_TabPage.Controls.Add(Me.ComboBox_Red)
        Me.DXFSettings_TabPage.Controls.Add(Me.ComboBox_Black)
        Me.DXFSettings_TabPage.Controls.Add(Me.PictureBox_userColor)
        Me.DXFSettings_TabPage.Controls.Add(Me.PictureBox_Magenta)
        Me.DXFSettings_TabPage.Controls.Add(Me.PictureBox_Blue)
        Me.DXFSettings_TabPage.Controls.Add(Me.PictureBox_Cyan)
        Me.DXFSettings_TabPage.Controls.Add(Me.PictureBox_Green)
        Me.DXFSettings_TabPage.Controls.Add(Me.PictureBoxYellow)
        Me.DXFSettings_TabPage.Controls.Add(Me.PictureBox_Red)
        Me.DXFSettings_TabPage.Controls.Add(Me.PictureBox_Black)
        Me.DXFSettings_TabPage.Controls.Add(Me.FavSettings)
        Me.DXFSettings_TabPage.Location = New System.Drawing.Point(4, 22)
        Me.DXFSettings_TabPage.Name = "DXFSettings_TabPage"
        Me.DXFSettings_TabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.DXFSettings_TabPage.Size = New System.Drawing.Size(513, 351)
        Me.DXFSettings_TabPage.TabIndex = 5
        Me.DXFSettings_TabPage.Text = "DXF設定"
        '
        'GroupBox_comment
        '
        Me.GroupBox_comment.Controls.Add(Me.PictureBox_CommentColor)
        Me.GroupBox_comment.Controls.Add(Me.Label_commentColor)
        Me.GroupBox_comment.Controls.Add(Me.Label_CommentSpeedUnit)
        Me.GroupBox_comment.Controls.Add(Me.Label_CommentSpeed)
        Me.GroupBox_comment.Controls.Add(Me.TextBox_CommentSpeed)
        Me.GroupBox_comment.Controls.Add(Me.Label_CommentPressUnit)
        Me.GroupBox_comment.Controls.Add(Me.Label_CommentPress)
        Me.GroupBox_comment.Controls.Add(Me.TextBox_CommentPress)
        Me.GroupBox_comment.Controls.Add(Me.RadioButton_CommentNonPlot)
        Me.GroupBox_comment.Controls.Add(Me.RadioButton_CommentPen)
        Me.GroupBox_comment.Location = New System.Drawing.Point(293, 187)
        Me.GroupBox_comment.Name = "GroupBox_comment"
        Me.GroupBox_comment.Size = New System.Drawing.Size(208, 137)
        Me.GroupBox_comment.TabIndex = 22
        Me.GroupBox_comment.TabStop = False
        Me.GroupBox_comment.Text = "コメント設定"
        '
        'PictureBox_CommentColor
        '
        Me.PictureBox_CommentColor.BackColor = System.Drawing.Color.Black
        Me.PictureBox_CommentColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox_CommentColor.Location = New System.Drawing.Point(158, 112)
        Me.PictureBox_CommentColor.Name = "PictureBox_CommentColor"
        Me.PictureBox_CommentColor.Size = New System.Drawing.Size(40, 20)
        Me.PictureBox_CommentColor.TabIndex = 28
        Me.PictureBox_CommentColor.TabStop = False
        '
        'Label_commentColor
        '
        Me.Label_commentColor.AutoSize = True
        Me.Label_commentColor.Location = New System.Drawing.Point(75, 116)
        Me.Label_commentColor.Name = "Label_commentColor"
        Me.Label_commentColor.Size = New System.Drawing.Size(60, 12)
        Me.Label_commentColor.TabIndex = 27
        Me.Label_commentColor.Text = "コメントの色"
        '
        'Label_CommentSpeedUnit
        '
        Me.Label_CommentSpeedUnit.AutoSize = True
        Me.Label_CommentSpeedUnit.Location = New System.Drawing.Point(171, 67)
        Me.Label_CommentSpeedUnit.Name = "Label_CommentSpeedUnit"
        Me.Label_CommentSpeedUnit.Size = New System.Drawing.Size(32, 12)
        Me.Label_CommentSpeedUnit.TabIndex = 26
        Me.Label_CommentSpeedUnit.Text = "cm/s"
        '
        'Label_CommentSpeed
        '
        Me.Label_CommentSpeed.Location = New System.Drawing.Point(65, 67)
        Me.Label_CommentSpeed.Name = "Label_CommentSpeed"
        Me.Label_CommentSpeed.Size = New System.Drawing.Size(50, 12)
        Me.Label_CommentSpeed.TabIndex = 25
        Me.Label_CommentSpeed.Text = "速度"
        Me.Label_CommentSpeed.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox_CommentSpeed
        '
        Me.TextBox_CommentSpeed.Location = New System.Drawing.Point(119, 64)
        Me.TextBox_CommentSpeed.Name = "TextBox_CommentSpeed"
        Me.TextBox_CommentSpeed.Size = New System.Drawing.Size(51, 19)
        Me.TextBox_CommentSpeed.TabIndex = 24
        '
        'Label_CommentPressUnit
        '
        Me.Label_CommentPressUnit.AutoSize = True
        Me.Label_CommentPressUnit.Location = New System.Drawing.Point(171, 43)
        Me.Label_CommentPressUnit.Name = "Label_CommentPressUnit"
        Me.Label_CommentPressUnit.Size = New System.Drawing.Size(11, 12)
        Me.Label_CommentPressUnit.TabIndex = 23
        Me.Label_CommentPressUnit.Text = "g"
        '
        'Label_CommentPress
        '
        Me.Label_CommentPress.Location = New System.Drawing.Point(55, 43)
        Me.Label_CommentPress.Name = "Label_CommentPress"
        Me.Label_CommentPress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_CommentPress.Size = New System.Drawing.Size(60, 12)
        Me.Label_CommentPress.TabIndex = 22
        Me.Label_CommentPress.Text = "圧力"
        Me.Label_CommentPress.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'TextBox_CommentPress
        '
        Me.TextBox_CommentPress.Location = New System.Drawing.Point(119, 40)
        Me.TextBox_CommentPress.Name = "TextBox_CommentPress"
        Me.TextBox_CommentPress.Size = New System.Drawing.Size(51, 19)
        Me.TextBox_CommentPress.TabIndex = 2
        '
        'RadioButton_CommentNonPlot
        '
        Me.RadioButton_CommentNonPlot.AutoSize = True
        Me.RadioButton_CommentNonPlot.Location = New System.Drawing.Point(14, 91)
        Me.RadioButton_CommentNonPlot.Name = "RadioButton_CommentNonPlot"
        Me.RadioButton_CommentNonPlot.Size = New System.Drawing.Size(76, 16)
        Me.RadioButton_CommentNonPlot.TabIndex = 1
        Me.RadioButton_CommentNonPlot.TabStop = True
        Me.RadioButton_CommentNonPlot.Text = "出力しない"
        Me.RadioButton_CommentNonPlot.UseVisualStyleBackColor = True
        '
        'RadioButton_CommentPen
        '
        Me.RadioButton_CommentPen.AutoSize = True
        Me.RadioButton_CommentPen.Location = New System.Drawing.Point(14, 23)
        Me.RadioButton_CommentPen.Name = "RadioButton_CommentPen"
        Me.RadioButton_CommentPen.Size = New System.Drawing.Size(66, 16)
        Me.RadioButton_CommentPen.TabIndex = 0
        Me.RadioButton_CommentPen.TabStop = True
        Me.RadioButton_CommentPen.Text = "ペン出力"
        Me.RadioButton_CommentPen.UseVisualStyleBackColor = True
        '
        'GroupBox_Text
        '
        Me.GroupBox_Text.Controls.Add(Me.PictureBox_DimLayerColor)
        Me.GroupBox_Text.Controls.Add(Me.PictureBox_TextLayerColor)
        Me.GroupBox_Text.Controls.Add(Me.Label_DimentionColor)
        Me.GroupBox_Text.Controls.Add(Me.Label_TextColor)
        Me.GroupBox_Text.Controls.Add(Me.CheckBox_DimentionDivide)
        Me.GroupBox_Text.Controls.Add(Me.CheckBox_TextDivide)
        Me.GroupBox_Text.Location = New System.Drawing.Point(293, 23)
        Me.GroupBox_Text.Name = "GroupBox_Text"
        Me.GroupBox_Text.Size = New System.Drawing.Size(208, 158)
        Me.GroupBox_Text.TabIndex = 21
        Me.GroupBox_Text.TabStop = False
        Me.GroupBox_Text.Text = "テキスト設定"
        '
        'PictureBox_DimLayerColor
        '
        Me.PictureBox_DimLayerColor.BackColor = System.Drawing.Color.Yellow
        Me.PictureBox_DimLayerColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox_DimLayerColor.Location = New System.Drawing.Point(154, 116)
        Me.PictureBox_DimLayerColor.Name = "PictureBox_DimLayerColor"
        Me.PictureBox_DimLayerColor.Size = New System.Drawing.Size(40, 20)
        Me.PictureBox_DimLayerColor.TabIndex = 23
        Me.PictureBox_DimLayerColor.TabStop = False
        '
        'PictureBox_TextLayerColor
        '
        Me.PictureBox_TextLayerColor.BackColor = System.Drawing.Color.Magenta
        Me.PictureBox_TextLayerColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox_TextLayerColor.Location = New System.Drawing.Point(154, 49)
        Me.PictureBox_TextLayerColor.Name = "PictureBox_TextLayerColor"
        Me.PictureBox_TextLayerColor.Size = New System.Drawing.Size(40, 20)
        Me.PictureBox_TextLayerColor.TabIndex = 22
        Me.PictureBox_TextLayerColor.TabStop = False
        '
        'Label_DimentionColor
        '
        Me.Label_DimentionColor.AutoSize = True
        Me.Label_DimentionColor.Location = New System.Drawing.Point(34, 120)
        Me.Label_DimentionColor.Name = "Label_DimentionColor"
        Me.Label_DimentionColor.Size = New System.Drawing.Size(89, 12)
        Me.Label_DimentionColor.TabIndex = 21
        Me.Label_DimentionColor.Text = "寸法レイヤーの色"
        '
        'Label_TextColor
        '
        Me.Label_TextColor.AutoSize = True
        Me.Label_TextColor.Location = New System.Drawing.Point(34, 53)
        Me.Label_TextColor.Name = "Label_TextColor"
        Me.Label_TextColor.Size = New System.Drawing.Size(101, 12)
        Me.Label_TextColor.TabIndex = 20
        Me.Label_TextColor.Text = "テキストレイヤーの色"
        '
        'CheckBox_DimentionDivide
        '
        Me.CheckBox_DimentionDivide.AutoSize = True
        Me.CheckBox_DimentionDivide.Location = New System.Drawing.Point(13, 93)
        Me.CheckBox_DimentionDivide.Name = "CheckBox_DimentionDivide"
        Me.CheckBox_DimentionDivide.Size = New System.Drawing.Size(161, 16)
        Me.CheckBox_DimentionDivide.TabIndex = 12
        Me.CheckBox_DimentionDivide.Text = "寸法を別レイヤーに読み込む"
        Me.CheckBox_DimentionDivide.UseVisualStyleBackColor = True
        '
        'CheckBox_TextDivide
        '
        Me.CheckBox_TextDivide.AutoSize = True
        Me.CheckBox_TextDivide.Location = New System.Drawing.Point(13, 24)
        Me.CheckBox_TextDivide.Name = "CheckBox_TextDivide"
        Me.CheckBox_TextDivide.Size = New System.Drawing.Size(173, 16)
        Me.CheckBox_TextDivide.TabIndex = 11
        Me.CheckBox_TextDivide.Text = "テキストを別レイヤーに読み込む"
        Me.CheckBox_TextDivide.UseVisualStyleBackColor = True
        '
        'Label_ColorOutPut
        '
        Me.Label_ColorOutPut.AutoSize = True
        Me.Label_ColorOutPut.Location = New System.Drawing.Point(253, 34)
        Me.Label_ColorOutPut.Name = "Label_ColorOutPut"
        Me.Label_ColorOutPut.Size = New System.Drawing.Size(29, 12)
        Me.Label_ColorOutPut.TabIndex = 20
        Me.Label_ColorOutPut.Text = "出力"
        '
        'Label_ColorCutCondition
        '
        Me.Label_ColorCutCondition.AutoSize = True
        Me.Label_ColorCutCondition.Location = New System.Drawing.Point(139, 34)
        Me.Label_ColorCutCondition.Name = "Label_ColorCutCondition"
        Me.Label_ColorCutCondition.Size = New System.Drawing.Size(53, 12)
        Me.Label_ColorCutCondition.TabIndex = 19
        Me.Label_ColorCutCondition.Text = "出力条件"
        '
        'Label_DXFdiscription
        '
        Me.Label_DXFdiscription.AutoSize = True
        Me.Label_DXFdiscription.Location = New System.Drawing.Point(17, 12)
        Me.Label_DXFdiscription.Name = "Label_DXFdiscription"
        Me.Label_DXFdiscription.Size = New System.Drawing.Size(237, 12)
        Me.Label_DXFdiscription.TabIndex = 18
        Me.Label_DXFdiscription.Text = "DXF読み込み時に自動で出力条件を設定します"
        '
        'CheckBox_userColor
        '
        Me.CheckBox_userColor.AutoSize = True
        Me.CheckBox_userColor.Location = New System.Drawing.Point(260, 307)
        Me.CheckBox_userColor.Name = "CheckBox_userColor"
        Me.CheckBox_userColor.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_userColor.TabIndex = 17
        Me.CheckBox_userColor.UseVisualStyleBackColor = True
        '
        'CheckBox_Magenta
        '
        Me.CheckBox_Magenta.AutoSize = True
        Me.CheckBox_Magenta.Location = New System.Drawing.Point(260, 272)
        Me.CheckBox_Magenta.Name = "CheckBox_Magenta"
        Me.CheckBox_Magenta.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Magenta.TabIndex = 16
        Me.CheckBox_Magenta.UseVisualStyleBackColor = True
        '
        'CheckBox_Blue
        '
        Me.CheckBox_Blue.AutoSize = True
        Me.CheckBox_Blue.Location = New System.Drawing.Point(260, 237)
        Me.CheckBox_Blue.Name = "CheckBox_Blue"
        Me.CheckBox_Blue.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Blue.TabIndex = 15
        Me.CheckBox_Blue.UseVisualStyleBackColor = True
        '
        'CheckBox_Cyan
        '
        Me.CheckBox_Cyan.AutoSize = True
        Me.CheckBox_Cyan.Location = New System.Drawing.Point(260, 202)
        Me.CheckBox_Cyan.Name = "CheckBox_Cyan"
        Me.CheckBox_Cyan.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Cyan.TabIndex = 14
        Me.CheckBox_Cyan.UseVisualStyleBackColor = True
        '
        'CheckBox_Green
        '
        Me.CheckBox_Green.AutoSize = True
        Me.CheckBox_Green.Location = New System.Drawing.Point(260, 167)
        Me.CheckBox_Green.Name = "CheckBox_Green"
        Me.CheckBox_Green.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Green.TabIndex = 13
        Me.CheckBox_Green.UseVisualStyleBackColor = True
        '
        'CheckBox_Yellow
        '
        Me.CheckBox_Yellow.AutoSize = True
        Me.CheckBox_Yellow.Location = New System.Drawing.Point(260, 132)
        Me.CheckBox_Yellow.Name = "CheckBox_Yellow"
        Me.CheckBox_Yellow.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Yellow.TabIndex = 12
        Me.CheckBox_Yellow.UseVisualStyleBackColor = True
        '
        'CheckBox_Red
        '
        Me.CheckBox_Red.AutoSize = True
        Me.CheckBox_Red.Location = New System.Drawing.Point(260, 97)
        Me.CheckBox_Red.Name = "CheckBox_Red"
        Me.CheckBox_Red.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Red.TabIndex = 11
        Me.CheckBox_Red.UseVisualStyleBackColor = True
        '
        'CheckBox_Black
        '
        Me.CheckBox_Black.AutoSize = True
        Me.CheckBox_Black.Location = New System.Drawing.Point(260, 62)
        Me.CheckBox_Black.Name = "CheckBox_Black"
        Me.CheckBox_Black.Size = New System.Drawing.Size(15, 14)
        Me.CheckBox_Black.TabIndex = 10
        Me.CheckBox_Black.UseVisualStyleBackColor = True
        '
        'ComboBox_userColor
        '
        Me.ComboBox_userColor.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_userColor.FormattingEnabled = True
        Me.ComboBox_userColor.Location = New System.Drawing.Point(88, 304)
        Me.ComboBox_userColor.Name = "ComboBox_userColor"
        Me.ComboBox_userColor.Size = New System.Drawing.Size(155, 20)
        Me.ComboBox_userColor.TabIndex = 9
        '
        'ComboBox_Magenta
        '
        Me.ComboBox_Magenta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Magenta.FormattingEnabled = True
        Me.ComboBox_Magenta.Location = New System.Drawing.Point(88, 269)
        Me.ComboBox_Magenta.Name = "ComboBox_Magenta"
        Me.ComboBox_Magenta.Size = New System.Drawing.Size(155, 20)
        Me.ComboBox_Magenta.TabIndex = 9
        '
        'ComboBox_Blue
        '
        Me.ComboBox_Blue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Blue.FormattingEnabled = True
        Me.ComboBox_Blue.Location = New System.Drawing.Point(88, 234)
        Me.ComboBox_Blue.Name = "ComboBox_Blue"
        Me.ComboBox_Blue.Size = New System.Drawing.Size(155, 20)
        Me.ComboBox_Blue.TabIndex = 8
        '
        'ComboBox_Cyan
        '
        Me.ComboBox_Cyan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Cyan.FormattingEnabled = True
        Me.ComboBox_Cyan.Location = New System.Drawing.Point(88, 199)
        Me.ComboBox_Cyan.Name = "ComboBox_Cyan"
        Me.ComboBox_Cyan.Size = New System.Drawing.Size(155, 20)
        Me.ComboBox_Cyan.TabIndex = 7
        '
        'ComboBox_Green
        '
        Me.ComboBox_Green.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Green.FormattingEnabled = True
        Me.ComboBox_Green.Location = New System.Drawing.Point(88, 164)
        Me.ComboBox_Green.Name = "ComboBox_Green"
        Me.ComboBox_Green.Size = New System.Drawing.Size(155, 20)
        Me.ComboBox_Green.TabIndex = 6
        '
        'ComboBox_Yellow
        '
        Me.ComboBox_Yellow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Yellow.FormattingEnabled = True
        Me.ComboBox_Yellow.Location = New System.Drawing.Point(88, 129)
        Me.ComboBox_Yellow.Name = "ComboBox_Yellow"
        Me.ComboBox_Yellow.Size = New System.Drawing.Size(155, 20)
        Me.ComboBox_Yellow.TabIndex = 5
        '
        'ComboBox_Red
        '
        Me.ComboBox_Red.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Red.FormattingEnabled = True
        Me.ComboBox_Red.Location = New System.Drawing.Point(88, 94)
        Me.ComboBox_Red.Name = "ComboBox_Red"
        Me.ComboBox_Red.Size = New System.Drawing.Size(155, 20)
        Me.ComboBox_Red.TabIndex = 4
        '
        'ComboBox_Black
        '
        Me.ComboBox_Black.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Black.FormattingEnabled = True
        Me.ComboBox_Black.Location = New System.Drawing.Point(88, 59)
        Me.ComboBox_Black.Name = "ComboBox_Black"
        Me.ComboBox_Black.Size = New System.Drawing.Size(155, 20)
        Me.ComboBox_Black.TabIndex = 3
        '
        'PictureBox_userColor
        '
        Me.PictureBox_userColor.BackColor = System.Drawing.Color.Black
        Me.PictureBox_userColor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox_userColor.Location = New System.Drawing.Point(28, 304)
        Me.PictureBox_userColor.Name = "PictureBox_userColor"
        Me.PictureBox_userColor.Size = New System.Drawing.Size(40, 20)
        Me.PictureBox_userColor.TabIndex = 2
        Me.PictureBox_userColor.TabStop = False
        '
        'PictureBox_Magenta
        '
        Me.PictureBox_Magenta.BackColor = System.Drawing.Color.Magenta
        Me.PictureBox_Magenta.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox_Magenta.Location = New System.Drawing.Point(28, 269)
        Me.PictureBox_Magenta.Name = "PictureBox_Magenta"
        Me.PictureBox_Magenta.Size = New System.Drawing.Size(40, 20)
        Me.PictureBox_Magenta.TabIndex = 2
        Me.PictureBox_Magenta.TabStop = False
        '
        'PictureBox_Blue
        '
        Me.PictureBox_Blue.BackColor = System.Drawing.Color.Blue
        Me.PictureBox_Blue.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox_Blue.Location = New System.Drawing.Point(28, 234)
        Me.PictureBox_Blue.Name = "PictureBox_Blue"
        Me.PictureBox_Blue.Size = New System.Drawing.Size(40, 20)
        Me.PictureBox_Blue.TabIndex = 2
        Me.PictureBox_Blue.TabStop = False
        '
        'PictureBox_Cyan
        '
        Me.PictureBox_Cyan.BackColor = System.Drawing.Color.Cyan
        Me.PictureBox_Cyan.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox_Cyan.Location = New System.Drawing.Point(28, 199)
        Me.PictureBox_Cyan.Name = "PictureBox_Cyan"
        Me.PictureBox_Cyan.Size = New System.Drawing.Size(40, 20)
        Me.PictureBox_Cyan.TabIndex = 2
        Me.PictureBox_Cyan.TabStop = False
        '
        'PictureBox_Green
        '
        Me.PictureBox_Green.BackColor = System.Drawing.Color.Lime
        Me.PictureBox_Green.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox_Green.Location = New System.Drawing.Point(28, 164)
        Me.PictureBox_Green.Name = "PictureBox_Green"
        Me.PictureBox_Green.Size = New System.Drawing.Size(40, 20)
        Me.PictureBox_Green.TabIndex = 2
        Me.PictureBox_Green.TabStop = False
        '
        'PictureBoxYellow
        '
        Me.PictureBoxYellow.BackColor = System.Drawing.Color.Yellow
        Me.PictureBoxYellow.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBoxYellow.Location = New System.Drawing.Point(28, 129)
        Me.PictureBoxYellow.Name = "PictureBoxYellow"
        Me.PictureBoxYellow.Size = New System.Drawing.Size(40, 20)
        Me.PictureBoxYellow.TabIndex = 2
        Me.PictureBoxYellow.TabStop = False
        '
        'PictureBox_Red
        '
        Me.PictureBox_Red.BackColor = System.Drawing.Color.Red
        Me.PictureBox_Red.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox_Red.Location = New System.Drawing.Point(28, 94)
        Me.PictureBox_Red.Name = "PictureBox_Red"
        Me.PictureBox_Red.Size = New System.Drawing.Size(40, 20)
        Me.PictureBox_Red.TabIndex = 2
        Me.PictureBox_Red.TabStop = False
        '
        'PictureBox_Black
        '
        Me.PictureBox_Black.BackColor = System.Drawing.Color.Black
        Me.PictureBox_Black.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox_Black.Location = New System.Drawing.Point(28, 59)
        Me.PictureBox_Black.Name = "PictureBox_Black"
        Me.PictureBox_Black.Size = New System.Drawing.Size(40, 20)
        Me.PictureBox_Black.TabIndex = 2
        Me.PictureBox_Black.TabStop = False
        '
        'FavSettings
        '
        Me.FavSettings.AllowUserToAddRows = False
        Me.FavSettings.AllowUserToDeleteRows = False
        Me.FavSettings.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.FavSettings.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DXFBlack_CutCondID, Me.DXFBlack_OutPut, Me.DXFRed_CutCondID, Me.DXFRed_OutPut, Me.DXFYellow_CutCondID, Me.DXFYellow_OutPut, Me.DXFGreen_CutCondID, Me.DXFGreen_OutPut, Me.DXFCyan_CutCondID, Me.DXFCyan_OutPut, Me.DXFBlue_CutCondID, Me.DXFBlue_OutPut, Me.DXFMagenta_CutCondID, Me.DXFMagenta_OutPut, Me.DXFOther_Color, Me.DXFOther_CutCondID, Me.DXFOther_OutPut, Me.TextLayer_Color, Me.TextLayer_Divide, Me.DimentionLayer_Color, Me.DimentionLayer_Divide, Me.Comment_Color, Me.Comment_OutPut, Me.Comment_PenSpeed, Me.Comment_PenPress})
        Me.FavSettings.Location = New System.Drawing.Point(0, 0)
        Me.FavSettings.Name = "FavSettings"
        Me.FavSettings.RowTemplate.Height = 21
        Me.FavSettings.Size = New System.Drawing.Size(11, 38)
        Me.FavSettings.TabIndex = 1
        Me.FavSettings.Visible = False
        '
        'DXFBlack_CutCondID
        '
        Me.DXFBlack_CutCondID.HeaderText = "DXFBlack_CutCondID"
        Me.DXFBlack_CutCondID.Name = "DXFBlack_CutCondID"
        '
        'DXFBlack_OutPut
        '
        Me.DXFBlack_OutPut.HeaderText = "DXFBlack_OutPut"
        Me.DXFBlack_OutPut.Name = "DXFBlack_OutPut"
        '
        'DXFRed_CutCondID
        '
        Me.DXFRed_CutCondID.HeaderText = "DXFRed_CutCondID"
        Me.DXFRed_CutCondID.Name = "DXFRed_CutCondID"
        '
        'DXFRed_OutPut
        '
        Me.DXFRed_OutPut.HeaderText = "DXFRed_OutPut"
        Me.DXFRed_OutPut.Name = "DXFRed_OutPut"
        '
        'DXFYellow_CutCondID
        '
        Me.DXFYellow_CutCondID.HeaderText = "DXFYellow_CutCondID"
        Me.DXFYellow_CutCondID.Name = "DXFYellow_CutCondID"
        '
        'DXFYellow_OutPut
        '
        Me.DXFYellow_OutPut.HeaderText = "DXFYellow_OutPut"
        Me.DXFYellow_OutPut.Name = "DXFYellow_OutPut"
        '
        'DXFGreen_CutCondID
        '
        Me.DXFGreen_CutCondID.HeaderText = "DXFGreen_CutCondID"
        Me.DXFGreen_CutCondID.Name = "DXFGreen_CutCondID"
        '
        'DXFGreen_OutPut
        '
        Me.DXFGreen_OutPut.HeaderText = "DXFGreen_OutPut"
        Me.DXFGreen_OutPut.Name = "DXFGreen_OutPut"
        '
        'DXFCyan_CutCondID
        '
        Me.DXFCyan_CutCondID.HeaderText = "DXFCyan_CutCondID"
        Me.DXFCyan_CutCondID.Name = "DXFCyan_CutCondID"
        '
        'DXFCyan_OutPut
        '
        Me.DXFCyan_OutPut.HeaderText = "DXFCyan_OutPut"
        Me.DXFCyan_OutPut.Name = "DXFCyan_OutPut"
        '
        'DXFBlue_CutCondID
        '
        Me.DXFBlue_CutCondID.HeaderText = "DXFBlue_CutCondID"
        Me.DXFBlue_CutCondID.Name = "DXFBlue_CutCondID"
        '
        'DXFBlue_OutPut
        '
        Me.DXFBlue_OutPut.HeaderText = "DXFBlue_OutPut"
        Me.DXFBlue_OutPut.Name = "DXFBlue_OutPut"
        '
        'DXFMagenta_CutCondID
        '
        Me.DXFMagenta_CutCondID.HeaderText = "DXFMagenta_CutCondID"
        Me.DXFMagenta_CutCondID.Name = "DXFMagenta_CutCondID"
        '
        'DXFMagenta_OutPut
        '
        Me.DXFMagenta_OutPut.HeaderText = "DXFMagenta_OutPut"
        Me.DXFMagenta_OutPut.Name = "DXFMagenta_OutPut"
        '
        'DXFOther_Color
        '
        Me.DXFOther_Color.HeaderText = "DXFOther_Color"
        Me.DXFOther_Color.Name = "DXFOther_Color"
        '
        'DXFOther_CutCondID
        '
        Me.DXFOther_CutCondID.HeaderText = "DXFOther_CutCondID"
        Me.DXFOther_CutCondID.Name = "DXFOther_CutCondID"
        '
        'DXFOther_OutPut
        '
        Me.DXFOther_OutPut.HeaderText = "DXFOther_OutPut"
        Me.DXFOther_OutPut.Name = "DXFOther_OutPut"
        '
        'TextLayer_Color
        '
        Me.TextLayer_Color.HeaderText = "TextLayer_Color"
        Me.TextLayer_Color.Name = "TextLayer_Color"
        '
        'TextLayer_Divide
        '
        Me.TextLayer_Divide.HeaderText = "TextLayer_Divide"
        Me.TextLayer_Divide.Name = "TextLayer_Divide"
        '
        'DimentionLayer_Color
        '
        Me.DimentionLayer_Color.HeaderText = "DimentionLayer_Color"
        Me.DimentionLayer_Color.Name = "DimentionLayer_Color"
        '
        'DimentionLayer_Divide
        '
        Me.DimentionLayer_Divide.HeaderText = "DimentionLayer_Color"
        Me.DimentionLayer_Divide.Name = "DimentionLayer_Divide"
        '
        'Comment_Color
        '
        Me.Comment_Color.HeaderText = "Comment_Color"
        Me.Comment_Color.Name = "Comment_Color"
        '
        'Comment_OutPut
        '
        Me.Comment_OutPut.HeaderText = "Comment_OutPut"
        Me.Comment_OutPut.Name = "Comment_OutPut"
        '
        'Comment_PenSpeed
        '
        Me.Comment_PenSpeed.HeaderText = "Comment_PenSpeed"
        Me.Comment_PenSpeed.Name = "Comment_PenSpeed"
        '
        'Comment_PenPress
        '
        Me.Comment_PenPress.HeaderText = "Comment_PenPress"
        Me.Comment_PenPress.Name = "Comment_PenPress"
        '
        'Other_TabPage
        '
        Me.Other_TabPage.Controls.Add(Me.SettingMenuIconsize)
        Me.Other_TabPage.Controls.Add(Me.SettingOutput_Frame)
        Me.Other_TabPage.Controls.Add(Me.DBBackup_Frame)
        Me.Other_TabPage.Controls.Add(Me.SettingReadDXF_Frame)
        Me.Other_TabPage.Location = New System.Drawing.Point(4, 22)
        Me.Other_TabPage.Name = "Other_TabPage"
        Me.Other_TabPage.Size = New System.Drawing.Size(513, 351)
        Me.Other_TabPage.TabIndex = 3
        Me.Other_TabPage.Text = "その他"
        '
        'SettingMenuIconsize
        '
        Me.SettingMenuIconsize.Controls.Add(Me.MenuIcon_Large)
        Me.SettingMenuIconsize.Controls.Add(Me.MenuIcon_small)
        Me.SettingMenuIconsize.Location = New System.Drawing.Point(16, 109)
        Me.SettingMenuIconsize.Name = "SettingMenuIconsize"
        Me.SettingMenuIconsize.Size = New System.Drawing.Size(239, 52)
        Me.SettingMenuIconsize.TabIndex = 4
        Me.SettingMenuIconsize.TabStop = False
        Me.SettingMenuIconsize.Text = "MenuIconSize"
        '
        'MenuIcon_Large
        '
        Me.MenuIcon_Large.AutoSize = True
        Me.MenuIcon_Large.Location = New System.Drawing.Point(128, 22)
        Me.MenuIcon_Large.Name = "MenuIcon_Large"
        Me.MenuIcon_Large.Size = New System.Drawing.Size(51, 16)
        Me.MenuIcon_Large.TabIndex = 1
        Me.MenuIcon_Large.TabStop = True
        Me.MenuIcon_Large.Text = "Large"
        Me.MenuIcon_Large.UseVisualStyleBackColor = True
        '
        'MenuIcon_small
        '
        Me.MenuIcon_small.AutoSize = True
        Me.MenuIcon_small.Location = New System.Drawing.Point(28, 22)
        Me.MenuIcon_small.Name = "MenuIcon_small"
        Me.MenuIcon_small.Size = New System.Drawing.Size(51, 16)
        Me.MenuIcon_small.TabIndex = 0
        Me.MenuIcon_small.TabStop = True
        Me.MenuIcon_small.Text = "Small"
        Me.MenuIcon_small.UseVisualStyleBackColor = True
        '
        'SettingOutput_Frame
        '
        Me.SettingOutput_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.SettingOutput_Frame.Controls.Add(Me.MakeLineDeg_Label)
        Me.SettingOutput_Frame.Controls.Add(Me.MakeLineDegUnit_Label)
        Me.SettingOutput_Frame.Controls.Add(Me.MakeLineDeg_Text)
        Me.SettingOutput_Frame.Controls.Add(Me.MakeLineDis_Label)
        Me.SettingOutput_Frame.Controls.Add(Me.MakeLineDisMicroUnit_Label)
        Me.SettingOutput_Frame.Controls.Add(Me.MakeLineDis_Text)
        Me.SettingOutput_Frame.Controls.Add(Me.MakeLineDisMUnit_Label)
        Me.SettingOutput_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SettingOutput_Frame.Location = New System.Drawing.Point(262, 20)
        Me.SettingOutput_Frame.Name = "SettingOutput_Frame"
        Me.SettingOutput_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.SettingOutput_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SettingOutput_Frame.Size = New System.Drawing.Size(243, 83)
        Me.SettingOutput_Frame.TabIndex = 3
        Me.SettingOutput_Frame.TabStop = False
        Me.SettingOutput_Frame.Text = "出力時の設定"
        '
        'MakeLineDeg_Label
        '
        Me.MakeLineDeg_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeLineDeg_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeLineDeg_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeLineDeg_Label.Location = New System.Drawing.Point(3, 53)
        Me.MakeLineDeg_Label.Name = "MakeLineDeg_Label"
        Me.MakeLineDeg_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeLineDeg_Label.Size = New System.Drawing.Size(141, 18)
        Me.MakeLineDeg_Label.TabIndex = 7
        Me.MakeLineDeg_Label.Text = "同一直線化する角度"
        Me.MakeLineDeg_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeLineDegUnit_Label
        '
        Me.MakeLineDegUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeLineDegUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeLineDegUnit_Label.Font = New System.Drawing.Font("Symbol", 14.0!)
        Me.MakeLineDegUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeLineDegUnit_Label.Location = New System.Drawing.Point(194, 46)
        Me.MakeLineDegUnit_Label.Name = "MakeLineDegUnit_Label"
        Me.MakeLineDegUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeLineDegUnit_Label.Size = New System.Drawing.Size(24, 25)
        Me.MakeLineDegUnit_Label.TabIndex = 8
        Me.MakeLineDegUnit_Label.Text = "°"
        '
        'MakeLineDeg_Text
        '
        Me.MakeLineDeg_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MakeLineDeg_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MakeLineDeg_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MakeLineDeg_Text.Location = New System.Drawing.Point(150, 52)
        Me.MakeLineDeg_Text.MaxLength = 0
        Me.MakeLineDeg_Text.Multiline = True
        Me.MakeLineDeg_Text.Name = "MakeLineDeg_Text"
        Me.MakeLineDeg_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeLineDeg_Text.Size = New System.Drawing.Size(41, 19)
        Me.MakeLineDeg_Text.TabIndex = 5
        Me.MakeLineDeg_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MakeLineDis_Label
        '
        Me.MakeLineDis_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeLineDis_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeLineDis_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeLineDis_Label.Location = New System.Drawing.Point(3, 23)
        Me.MakeLineDis_Label.Name = "MakeLineDis_Label"
        Me.MakeLineDis_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeLineDis_Label.Size = New System.Drawing.Size(141, 18)
        Me.MakeLineDis_Label.TabIndex = 4
        Me.MakeLineDis_Label.Text = "同一直線化する線分間隔"
        Me.MakeLineDis_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'MakeLineDisMicroUnit_Label
        '
        Me.MakeLineDisMicroUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeLineDisMicroUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeLineDisMicroUnit_Label.Font = New System.Drawing.Font("Symbol", 14.0!)
        Me.MakeLineDisMicroUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeLineDisMicroUnit_Label.Location = New System.Drawing.Point(194, 16)
        Me.MakeLineDisMicroUnit_Label.Name = "MakeLineDisMicroUnit_Label"
        Me.MakeLineDisMicroUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeLineDisMicroUnit_Label.Size = New System.Drawing.Size(24, 25)
        Me.MakeLineDisMicroUnit_Label.TabIndex = 4
        Me.MakeLineDisMicroUnit_Label.Text = "m"
        '
        'MakeLineDis_Text
        '
        Me.MakeLineDis_Text.BackColor = System.Drawing.SystemColors.Window
        Me.MakeLineDis_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MakeLineDis_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MakeLineDis_Text.Location = New System.Drawing.Point(150, 22)
        Me.MakeLineDis_Text.MaxLength = 0
        Me.MakeLineDis_Text.Multiline = True
        Me.MakeLineDis_Text.Name = "MakeLineDis_Text"
        Me.MakeLineDis_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeLineDis_Text.Size = New System.Drawing.Size(41, 19)
        Me.MakeLineDis_Text.TabIndex = 0
        Me.MakeLineDis_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MakeLineDisMUnit_Label
        '
        Me.MakeLineDisMUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.MakeLineDisMUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.MakeLineDisMUnit_Label.Font = New System.Drawing.Font("MS UI Gothic", 14.0!)
        Me.MakeLineDisMUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MakeLineDisMUnit_Label.Location = New System.Drawing.Point(215, 21)
        Me.MakeLineDisMUnit_Label.Name = "MakeLineDisMUnit_Label"
        Me.MakeLineDisMUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MakeLineDisMUnit_Label.Size = New System.Drawing.Size(24, 17)
        Me.MakeLineDisMUnit_Label.TabIndex = 2
        Me.MakeLineDisMUnit_Label.Text = "m"
        '
        'DBBackup_Frame
        '
        Me.DBBackup_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.DBBackup_Frame.Controls.Add(Me.DBBackup_Check)
        Me.DBBackup_Frame.Controls.Add(Me.DBBackupFolder_Text)
        Me.DBBackup_Frame.Controls.Add(Me.DBBackupFolder_Label)
        Me.DBBackup_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DBBackup_Frame.Location = New System.Drawing.Point(16, 173)
        Me.DBBackup_Frame.Name = "DBBackup_Frame"
        Me.DBBackup_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.DBBackup_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DBBackup_Frame.Size = New System.Drawing.Size(489, 105)
        Me.DBBackup_Frame.TabIndex = 2
        Me.DBBackup_Frame.TabStop = False
        Me.DBBackup_Frame.Text = "データベースのバックアップ"
        '
        'DBBackup_Check
        '
        Me.DBBackup_Check.BackColor = System.Drawing.SystemColors.Control
        Me.DBBackup_Check.Cursor = System.Windows.Forms.Cursors.Default
        Me.DBBackup_Check.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DBBackup_Check.Location = New System.Drawing.Point(24, 26)
        Me.DBBackup_Check.Name = "DBBackup_Check"
        Me.DBBackup_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DBBackup_Check.Size = New System.Drawing.Size(209, 18)
        Me.DBBackup_Check.TabIndex = 1
        Me.DBBackup_Check.Text = "バックアップを行う"
        Me.DBBackup_Check.UseVisualStyleBackColor = False
        '
        'DBBackupFolder_Text
        '
        Me.DBBackupFolder_Text.AcceptsReturn = True
        Me.DBBackupFolder_Text.BackColor = System.Drawing.SystemColors.Window
        Me.DBBackupFolder_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DBBackupFolder_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DBBackupFolder_Text.Location = New System.Drawing.Point(128, 56)
        Me.DBBackupFolder_Text.MaxLength = 0
        Me.DBBackupFolder_Text.Name = "DBBackupFolder_Text"
        Me.DBBackupFolder_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DBBackupFolder_Text.Size = New System.Drawing.Size(345, 19)
        Me.DBBackupFolder_Text.TabIndex = 0
        '
        'DBBackupFolder_Label
        '
        Me.DBBackupFolder_Label.BackColor = System.Drawing.SystemColors.Control
        Me.DBBackupFolder_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.DBBackupFolder_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DBBackupFolder_Label.Location = New System.Drawing.Point(27, 59)
        Me.DBBackupFolder_Label.Name = "DBBackupFolder_Label"
        Me.DBBackupFolder_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DBBackupFolder_Label.Size = New System.Drawing.Size(81, 17)
        Me.DBBackupFolder_Label.TabIndex = 2
        Me.DBBackupFolder_Label.Text = "フォルダ名"
        '
        'SettingReadDXF_Frame
        '
        Me.SettingReadDXF_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.SettingReadDXF_Frame.Controls.Add(Me.SamePointWidth_Label)
        Me.SettingReadDXF_Frame.Controls.Add(Me.SamePointWidth_Text)
        Me.SettingReadDXF_Frame.Controls.Add(Me.SamePointWidthMUnit_Label)
        Me.SettingReadDXF_Frame.Controls.Add(Me.SamePointWidthMicroUnit_Label)
        Me.SettingReadDXF_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SettingReadDXF_Frame.Location = New System.Drawing.Point(16, 20)
        Me.SettingReadDXF_Frame.Name = "SettingReadDXF_Frame"
        Me.SettingReadDXF_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.SettingReadDXF_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SettingReadDXF_Frame.Size = New System.Drawing.Size(239, 83)
        Me.SettingReadDXF_Frame.TabIndex = 0
        Me.SettingReadDXF_Frame.TabStop = False
        Me.SettingReadDXF_Frame.Text = "DXF読み込み時の設定"
        '
        'SamePointWidth_Label
        '
        Me.SamePointWidth_Label.BackColor = System.Drawing.SystemColors.Control
        Me.SamePointWidth_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.SamePointWidth_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SamePointWidth_Label.Location = New System.Drawing.Point(30, 23)
        Me.SamePointWidth_Label.Name = "SamePointWidth_Label"
        Me.SamePointWidth_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SamePointWidth_Label.Size = New System.Drawing.Size(73, 18)
        Me.SamePointWidth_Label.TabIndex = 3
        Me.SamePointWidth_Label.Text = "点範囲"
        Me.SamePointWidth_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'SamePointWidth_Text
        '
        Me.SamePointWidth_Text.BackColor = System.Drawing.SystemColors.Window
        Me.SamePointWidth_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.SamePointWidth_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.SamePointWidth_Text.Location = New System.Drawing.Point(109, 21)
        Me.SamePointWidth_Text.MaxLength = 0
        Me.SamePointWidth_Text.Multiline = True
        Me.SamePointWidth_Text.Name = "SamePointWidth_Text"
        Me.SamePointWidth_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SamePointWidth_Text.Size = New System.Drawing.Size(41, 19)
        Me.SamePointWidth_Text.TabIndex = 0
        Me.SamePointWidth_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'SamePointWidthMUnit_Label
        '
        Me.SamePointWidthMUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.SamePointWidthMUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.SamePointWidthMUnit_Label.Font = New System.Drawing.Font("MS UI Gothic", 14.0!)
        Me.SamePointWidthMUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SamePointWidthMUnit_Label.Location = New System.Drawing.Point(172, 19)
        Me.SamePointWidthMUnit_Label.Name = "SamePointWidthMUnit_Label"
        Me.SamePointWidthMUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SamePointWidthMUnit_Label.Size = New System.Drawing.Size(24, 17)
        Me.SamePointWidthMUnit_Label.TabIndex = 2
        Me.SamePointWidthMUnit_Label.Text = "m"
        '
        'SamePointWidthMicroUnit_Label
        '
        Me.SamePointWidthMicroUnit_Label.BackColor = System.Drawing.SystemColors.Control
        Me.SamePointWidthMicroUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.SamePointWidthMicroUnit_Label.Font = New System.Drawing.Font("Symbol", 14.0!)
        Me.SamePointWidthMicroUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SamePointWidthMicroUnit_Label.Location = New System.Drawing.Point(156, 15)
        Me.SamePointWidthMicroUnit_Label.Name = "SamePointWidthMicroUnit_Label"
        Me.SamePointWidthMicroUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SamePointWidthMicroUnit_Label.Size = New System.Drawing.Size(24, 25)
        Me.SamePointWidthMicroUnit_Label.TabIndex = 1
        Me.SamePointWidthMicroUnit_Label.Text = "m"
        '
        'Setup
        '
        Me.AcceptButton = Me.OK_Button
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(542, 460)
        Me.ControlBox = False
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.SSTab1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(87, 114)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Setup"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "環境設定"
        Me.SSTab1.ResumeLayout(False)
        Me.PlotterSetting_TabPage.ResumeLayout(False)
        Me.ZPosSetMethod_Frame.ResumeLayout(False)
        Me.ZPosSetMethod_Frame.PerformLayout()
        CType(Me.ZPosSetMethod_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.OriginSelect_Frame.ResumeLayout(False)
        Me.OriginSelect_Frame.PerformLayout()
        Me.UsePlotter_Frame.ResumeLayout(False)
        Me.ValidOutputArea_Frame.ResumeLayout(False)
        Me.ValidOutputArea_Frame.PerformLayout()
        Me.CommunicationSetting_TabPage.ResumeLayout(False)
        Me.CommunicationSetting_TabPage.PerformLayout()
        Me.Parity_Frame.ResumeLayout(False)
        Me.Databit_Frame.ResumeLayout(False)
        Me.Baudrate_Frame.ResumeLayout(False)
        Me.Stopbit_Frame.ResumeLayout(False)
        Me.DXFSettings_TabPage.ResumeLayout(False)
        Me.DXFSettings_TabPage.PerformLayout()
        Me.GroupBox_comment.ResumeLayout(False)
        Me.GroupBox_comment.PerformLayout()
        CType(Me.PictureBox_CommentColor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_Text.ResumeLayout(False)
        Me.GroupBox_Text.PerformLayout()
        CType(Me.PictureBox_DimLayerColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_TextLayerColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_userColor, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Magenta, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Blue, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Cyan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Green, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBoxYellow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Red, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Black, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.FavSettings, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Other_TabPage.ResumeLayout(False)
        Me.SettingMenuIconsize.ResumeLayout(False)
        Me.SettingMenuIconsize.PerformLayout()
        Me.SettingOutput_Frame.ResumeLayout(False)
        Me.SettingOutput_Frame.PerformLayout()
        Me.DBBackup_Frame.ResumeLayout(False)
        Me.DBBackup_Frame.PerformLayout()
        Me.SettingReadDXF_Frame.ResumeLayout(False)
        Me.SettingReadDXF_Frame.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class

Partial Class PlotFrm
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PlotFrm))
		Me.FluteDirectionH_button = New System.Windows.Forms.RadioButton()
		Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
		Me.OffsetSettingWork_Shape = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
		Me.OffsetSettingUser_Shape = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
		Me.OffsetSettingPlotter_Shape = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
		Me.ShapeZukei = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
		Me.CommunicationSetting_Button = New System.Windows.Forms.Button()
		Me.TomboSetting_Frame = New System.Windows.Forms.GroupBox()
		Me.TomboCopyOffsetY_UpDown = New System.Windows.Forms.NumericUpDown()
		Me.TomboCopyOffsetX_UpDown = New System.Windows.Forms.NumericUpDown()
		Me.TomboCopyOffsetY_Image = New System.Windows.Forms.PictureBox()
		Me.TomboCopyOffsetX_Image = New System.Windows.Forms.PictureBox()
		Me.TomboCopyOffset_Label = New System.Windows.Forms.Label()
		Me.TomboSizeAdjust_Check = New System.Windows.Forms.CheckBox()
		Me.TomboCopyCountY_UpDown = New System.Windows.Forms.NumericUpDown()
		Me.TomboCopyCountX_UpDown = New System.Windows.Forms.NumericUpDown()
		Me.TomboSearchPosAfter_Frame = New System.Windows.Forms.GroupBox()
		Me.TomboSearchPosAfter3_Option = New System.Windows.Forms.RadioButton()
		Me.TomboSearchPosAfter2_Option = New System.Windows.Forms.RadioButton()
		Me.TomboSearchPosAfter1_Option = New System.Windows.Forms.RadioButton()
		Me.TomboSearchPosAfter3_LB_Option = New System.Windows.Forms.RadioButton()
		Me.TomboSearchPosAfter2_LB_Option = New System.Windows.Forms.RadioButton()
		Me.TomboSearchPosAfter1_LB_Option = New System.Windows.Forms.RadioButton()
		Me.TomboSearchPosAfter4_Option = New System.Windows.Forms.RadioButton()
		Me.TomboSearchPosFirst_Frame = New System.Windows.Forms.GroupBox()
		Me.TomboSearchPosFirst3_Option = New System.Windows.Forms.RadioButton()
		Me.TomboSearchPosFirst2_Option = New System.Windows.Forms.RadioButton()
		Me.TomboSearchPosFirst1_Option = New System.Windows.Forms.RadioButton()
		Me.TomboSearchPosFirst3_LB_Option = New System.Windows.Forms.RadioButton()
		Me.TomboSearchPosFirst2_LB_Option = New System.Windows.Forms.RadioButton()
		Me.TomboSearchPosFirst1_LB_Option = New System.Windows.Forms.RadioButton()
		Me.TomboSearchPosFirst4_Option = New System.Windows.Forms.RadioButton()
		Me.TomboCopyType_Frame = New System.Windows.Forms.Panel()
		Me.TomboCopyTypeSingle_Option = New System.Windows.Forms.RadioButton()
		Me.TomboCopyTypeMulti_Option = New System.Windows.Forms.RadioButton()
		Me.TomboCopyCount_Label = New System.Windows.Forms.Label()
		Me.TomboCopyCountY_Image = New System.Windows.Forms.PictureBox()
		Me.TomboCopyCountX_Image = New System.Windows.Forms.PictureBox()
		Me.ReverseCutDirectionX_Option = New System.Windows.Forms.RadioButton()
		Me.ReverseCutDirectionY_Option = New System.Windows.Forms.RadioButton()
		Me.ReverseCut_Check = New System.Windows.Forms.CheckBox()
		Me.DivideCut_Check = New System.Windows.Forms.CheckBox()
		Me.OutputFile_Check = New System.Windows.Forms.CheckBox()
		Me.OffsetSetting_Frame = New System.Windows.Forms.GroupBox()
		Me.OffsetSetting_Panel = New System.Windows.Forms.Panel()
		Me.OffsetSettingX_Text = New System.Windows.Forms.TextBox()
		Me.OffsetSettingY_Text = New System.Windows.Forms.TextBox()
		Me.OffsetSettingX_Label = New System.Windows.Forms.Label()
		Me.OffsetSettingY_Label = New System.Windows.Forms.Label()
		Me.OffsetSettingXUnit_Label = New System.Windows.Forms.Label()
		Me.OffsetSettingYUnit_Label = New System.Windows.Forms.Label()
		Me.Cancel_Button = New System.Windows.Forms.Button()
		Me.Output_Button = New System.Windows.Forms.Button()
		Me.CutArea_Button = New System.Windows.Forms.Button()
		Me.Option5 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
		Me.Option6 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
		Me.Option7 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
		Me.Option8 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
		Me.Shape1 = New Project1.RectangleShapeArray(Me.components)
		Me.Shape2 = New Project1.RectangleShapeArray(Me.components)
		Me.Shape3 = New Project1.RectangleShapeArray(Me.components)
		Me.Shape4 = New Project1.RectangleShapeArray(Me.components)
		Me.Shape5 = New Project1.RectangleShapeArray(Me.components)
		'Shape1-5: one swatch per tool column (0 to 7), shown by makeToolList
		For Each swatchRow As Project1.RectangleShapeArray In New Project1.RectangleShapeArray() {Me.Shape1, Me.Shape2, Me.Shape3, Me.Shape4, Me.Shape5}
			For i As Short = 0 To 7
				swatchRow.SetIndex(New Microsoft.VisualBasic.PowerPacks.RectangleShape() With {.Visible = False}, i)
			Next
		Next
		Me.EndHeadLocate_Frame = New System.Windows.Forms.GroupBox()
		Me.EndHeadLocateOffset_Frame = New System.Windows.Forms.GroupBox()
		Me.EndHeadLocateOffsetY_Text = New System.Windows.Forms.TextBox()
		Me.EndHeadLocateOffsetY_Label = New System.Windows.Forms.Label()
		Me.EndHeadLocateOffsetYUnit_Label = New System.Windows.Forms.Label()
		Me.EndHeadLocateOffsetX_Text = New System.Windows.Forms.TextBox()
		Me.EndHeadLocateOffsetX_Label = New System.Windows.Forms.Label()
		Me.EndHeadLocateOffsetXUnit_Label = New System.Windows.Forms.Label()
		Me.EndHeadLocate_Label = New System.Windows.Forms.Label()
		Me.EndHeadLocate_ComboBox = New System.Windows.Forms.ComboBox()
		Me.EndHeadLocate_Check = New System.Windows.Forms.CheckBox()
		Me.AllPenOutput_Frame = New System.Windows.Forms.GroupBox()
		Me.AllPenOutputPress_Text = New System.Windows.Forms.TextBox()
		Me.AllPenOutputPress_Label = New System.Windows.Forms.Label()
		Me.AllPenOutputPressUnit_Label = New System.Windows.Forms.Label()
		Me.AllPenOutputSpeed_Text = New System.Windows.Forms.TextBox()
		Me.AllPenOutputSpeed_Label = New System.Windows.Forms.Label()
		Me.AllPenOutputSpeedUnit_Label = New System.Windows.Forms.Label()
		Me.AllPenOutput_Check = New System.Windows.Forms.CheckBox()
		Me.BlowerSetting_Frame = New System.Windows.Forms.GroupBox()
		Me.EndBlowerOFF_Check = New System.Windows.Forms.CheckBox()
		Me.StartBlowerON_Check = New System.Windows.Forms.CheckBox()
		Me.CutPreview_Button = New System.Windows.Forms.Button()
		Me.ReverseCut_Frame = New System.Windows.Forms.GroupBox()
		Me.ReverseCut_Label = New System.Windows.Forms.Label()
		Me.EdgeDetection_Frame = New System.Windows.Forms.GroupBox()
		Me.EdgeDetection_Corner_ComboBox = New System.Windows.Forms.ComboBox()
		Me.EdgeDetection_Way4_Option = New System.Windows.Forms.RadioButton()
		Me.EdgeDetection_Way3_Option = New System.Windows.Forms.RadioButton()
		Me.EdgeDetection_Way2_Option = New System.Windows.Forms.RadioButton()
		Me.EdgeDetection_Way1_Option = New System.Windows.Forms.RadioButton()
		Me.EdgeDetection_Way_Label = New System.Windows.Forms.Label()
		Me.EdgeDetection_Corner_Label = New System.Windows.Forms.Label()
		Me.EdgeDetection_Check = New System.Windows.Forms.CheckBox()
		Me.MachineState_Label = New System.Windows.Forms.Label()
		Me.Toggle_1 = New System.Windows.Forms.RadioButton()
		Me.Toggle_2 = New System.Windows.Forms.RadioButton()
		Me.Toggle_OFF = New System.Windows.Forms.RadioButton()
		Me.TraceOutput_Button = New System.Windows.Forms.Button()
		Me.CautionButton_PictureBox = New System.Windows.Forms.PictureBox()
		Me.MachineState_GroupBox = New System.Windows.Forms.GroupBox()
		Me.OutputOption_GroupBox = New System.Windows.Forms.GroupBox()
		Me.FluteDirection_Flame = New System.Windows.Forms.GroupBox()
		Me.FluteDirectionOutPut_Label = New System.Windows.Forms.Label()
		Me.FluteDirectionV_button = New System.Windows.Forms.RadioButton()
		Me.FluteDirectionOutPut_Check = New System.Windows.Forms.CheckBox()
		Me.TraceOutputSpeed_Label = New System.Windows.Forms.Label()
		Me.TraceOutputSpeed_Text = New System.Windows.Forms.TextBox()
		Me.TraceOutputSpeedUnit_Label = New System.Windows.Forms.Label()
		Me.TomboSetting_Frame.SuspendLayout()
		CType(Me.TomboCopyOffsetY_UpDown, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.TomboCopyOffsetX_UpDown, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.TomboCopyOffsetY_Image, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.TomboCopyOffsetX_Image, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.TomboCopyCountY_UpDown, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.TomboCopyCountX_UpDown, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.TomboSearchPosAfter_Frame.SuspendLayout()
		Me.TomboSearchPosFirst_Frame.SuspendLayout()
		Me.TomboCopyType_Frame.SuspendLayout()
		CType(Me.TomboCopyCountY_Image, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.TomboCopyCountX_Image, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.OffsetSetting_Frame.SuspendLayout()
		Me.OffsetSetting_Panel.SuspendLayout()
		CType(Me.Option5, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Option6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Option7, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Option8, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.EndHeadLocate_Frame.SuspendLayout()
		Me.EndHeadLocateOffset_Frame.SuspendLayout()
		Me.AllPenOutput_Frame.SuspendLayout()
		Me.BlowerSetting_Frame.SuspendLayout()
		Me.ReverseCut_Frame.SuspendLayout()
		Me.EdgeDetection_Frame.SuspendLayout()
		CType(Me.CautionButton_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.MachineState_GroupBox.SuspendLayout()
		Me.OutputOption_GroupBox.SuspendLayout()
		Me.FluteDirection_Flame.SuspendLayout()
		Me.SuspendLayout()
		'
		'FluteDirectionH_button
		'
		Me.FluteDirectionH_button.Appearance = System.Windows.Forms.Appearance.Button
		Me.FluteDirectionH_button.AutoSize = True
		Me.FluteDirectionH_button.Image = My.Resources.Resources.FluteDirectionH_RD
		Me.FluteDirectionH_button.Location = New System.Drawing.Point(88, 15)
		Me.FluteDirectionH_button.Name = "FluteDirectionH_button"
		Me.FluteDirectionH_button.Size = New System.Drawing.Size(38, 38)
		Me.FluteDirectionH_button.TabIndex = 1
		Me.FluteDirectionH_button.TabStop = True
		Me.FluteDirectionH_button.UseVisualStyleBackColor = False
		'
		'ShapeContainer1
		'
		Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
		Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
		Me.ShapeContainer1.Name = "ShapeContainer1"
		Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.OffsetSettingWork_Shape, Me.OffsetSettingUser_Shape, Me.OffsetSettingPlotter_Shape, Me.ShapeZukei})
		Me.ShapeContainer1.Size = New System.Drawing.Size(147, 83)
		Me.ShapeContainer1.TabIndex = 0
		Me.ShapeContainer1.TabStop = False
		'
		'OffsetSettingWork_Shape
		'
		Me.OffsetSettingWork_Shape.BackColor = System.Drawing.SystemColors.Window
		Me.OffsetSettingWork_Shape.BorderColor = System.Drawing.Color.Blue
		Me.OffsetSettingWork_Shape.Enabled = False
		Me.OffsetSettingWork_Shape.FillColor = System.Drawing.Color.Black
		Me.OffsetSettingWork_Shape.Location = New System.Drawing.Point(7, 20)
		Me.OffsetSettingWork_Shape.Name = "OffsetSettingWork_Shape"
		Me.OffsetSettingWork_Shape.Size = New System.Drawing.Size(113, 117)
		'
		'OffsetSettingUser_Shape
		'
		Me.OffsetSettingUser_Shape.BackColor = System.Drawing.SystemColors.Window
		Me.OffsetSettingUser_Shape.BorderColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.OffsetSettingUser_Shape.Enabled = False
		Me.OffsetSettingUser_Shape.FillColor = System.Drawing.Color.Black
		Me.OffsetSettingUser_Shape.Location = New System.Drawing.Point(4, 16)
		Me.OffsetSettingUser_Shape.Name = "OffsetSettingUser_Shape"
		Me.OffsetSettingUser_Shape.Size = New System.Drawing.Size(117, 123)
		'
		'OffsetSettingPlotter_Shape
		'
		Me.OffsetSettingPlotter_Shape.BackColor = System.Drawing.SystemColors.Window
		Me.OffsetSettingPlotter_Shape.BorderColor = System.Drawing.Color.Black
		Me.OffsetSettingPlotter_Shape.Enabled = False
		Me.OffsetSettingPlotter_Shape.FillColor = System.Drawing.Color.Black
		Me.OffsetSettingPlotter_Shape.Location = New System.Drawing.Point(1, 9)
		Me.OffsetSettingPlotter_Shape.Name = "OffsetSettingPlotter_Shape"
		Me.OffsetSettingPlotter_Shape.Size = New System.Drawing.Size(126, 134)
		'
		'ShapeZukei
		'
		Me.ShapeZukei.BackColor = System.Drawing.SystemColors.Control
		Me.ShapeZukei.BorderColor = System.Drawing.Color.Black
		Me.ShapeZukei.Enabled = False
		Me.ShapeZukei.FillColor = System.Drawing.Color.Black
		Me.ShapeZukei.FillStyle = Microsoft.VisualBasic.PowerPacks.FillStyle.BackwardDiagonal
		Me.ShapeZukei.Location = New System.Drawing.Point(-13, 67)
		Me.ShapeZukei.Name = "ShapeZukei"
		Me.ShapeZukei.Size = New System.Drawing.Size(102, 79)
		'
		'CommunicationSetting_Button
		'
		Me.CommunicationSetting_Button.BackColor = System.Drawing.SystemColors.Control
		Me.CommunicationSetting_Button.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommunicationSetting_Button.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommunicationSetting_Button.Location = New System.Drawing.Point(752, 18)
		Me.CommunicationSetting_Button.Name = "CommunicationSetting_Button"
		Me.CommunicationSetting_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommunicationSetting_Button.Size = New System.Drawing.Size(105, 33)
		Me.CommunicationSetting_Button.TabIndex = 10
		Me.CommunicationSetting_Button.Text = My.Resources.Resources.str0672
		Me.CommunicationSetting_Button.UseVisualStyleBackColor = False
		'
		'TomboSetting_Frame
		'
		Me.TomboSetting_Frame.BackColor = System.Drawing.SystemColors.Control
		Me.TomboSetting_Frame.Controls.Add(Me.TomboCopyOffsetY_UpDown)
		Me.TomboSetting_Frame.Controls.Add(Me.TomboCopyOffsetX_UpDown)
		Me.TomboSetting_Frame.Controls.Add(Me.TomboCopyOffsetY_Image)
		Me.TomboSetting_Frame.Controls.Add(Me.TomboCopyOffsetX_Image)
		Me.TomboSetting_Frame.Controls.Add(Me.TomboCopyOffset_Label)
		Me.TomboSetting_Frame.Controls.Add(Me.TomboSizeAdjust_Check)
		Me.TomboSetting_Frame.Controls.Add(Me.TomboCopyCountY_UpDown)
		Me.TomboSetting_Frame.Controls.Add(Me.TomboCopyCountX_UpDown)
		Me.TomboSetting_Frame.Controls.Add(Me.TomboSearchPosAfter_Frame)
		Me.TomboSetting_Frame.Controls.Add(Me.TomboSearchPosFirst_Frame)
		Me.TomboSetting_Frame.Controls.Add(Me.TomboCopyType_Frame)
		Me.TomboSetting_Frame.Controls.Add(Me.TomboCopyCount_Label)
		Me.TomboSetting_Frame.Controls.Add(Me.TomboCopyCountY_Image)
		Me.TomboSetting_Frame.Controls.Add(Me.TomboCopyCountX_Image)
		Me.TomboSetting_Frame.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboSetting_Frame.Location = New System.Drawing.Point(8, 204)
		Me.TomboSetting_Frame.Name = "TomboSetting_Frame"
		Me.TomboSetting_Frame.Padding = New System.Windows.Forms.Padding(0)
		Me.TomboSetting_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboSetting_Frame.Size = New System.Drawing.Size(390, 198)
		Me.TomboSetting_Frame.TabIndex = 9
		Me.TomboSetting_Frame.TabStop = False
		Me.TomboSetting_Frame.Text = "トンボ設定"
		'
		'TomboCopyOffsetY_UpDown
		'
		Me.TomboCopyOffsetY_UpDown.InterceptArrowKeys = False
		Me.TomboCopyOffsetY_UpDown.Location = New System.Drawing.Point(112, 166)
		Me.TomboCopyOffsetY_UpDown.Name = "TomboCopyOffsetY_UpDown"
		Me.TomboCopyOffsetY_UpDown.Size = New System.Drawing.Size(75, 19)
		Me.TomboCopyOffsetY_UpDown.TabIndex = 11
		Me.TomboCopyOffsetY_UpDown.Value = New Decimal(New Integer() {10, 0, 0, 0})
		'
		'TomboCopyOffsetX_UpDown
		'
		Me.TomboCopyOffsetX_UpDown.InterceptArrowKeys = False
		Me.TomboCopyOffsetX_UpDown.Location = New System.Drawing.Point(23, 166)
		Me.TomboCopyOffsetX_UpDown.Name = "TomboCopyOffsetX_UpDown"
		Me.TomboCopyOffsetX_UpDown.Size = New System.Drawing.Size(75, 19)
		Me.TomboCopyOffsetX_UpDown.TabIndex = 10
		Me.TomboCopyOffsetX_UpDown.Value = New Decimal(New Integer() {10, 0, 0, 0})
		'
		'TomboCopyOffsetY_Image
		'
		Me.TomboCopyOffsetY_Image.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboCopyOffsetY_Image.Image = CType(resources.GetObject("TomboCopyOffsetY_Image.Image"), System.Drawing.Image)
		Me.TomboCopyOffsetY_Image.Location = New System.Drawing.Point(96, 166)
		Me.TomboCopyOffsetY_Image.Name = "TomboCopyOffsetY_Image"
		Me.TomboCopyOffsetY_Image.Size = New System.Drawing.Size(16, 16)
		Me.TomboCopyOffsetY_Image.TabIndex = 12
		Me.TomboCopyOffsetY_Image.TabStop = False
		'
		'TomboCopyOffsetX_Image
		'
		Me.TomboCopyOffsetX_Image.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboCopyOffsetX_Image.Image = CType(resources.GetObject("TomboCopyOffsetX_Image.Image"), System.Drawing.Image)
		Me.TomboCopyOffsetX_Image.Location = New System.Drawing.Point(8, 166)
		Me.TomboCopyOffsetX_Image.Name = "TomboCopyOffsetX_Image"
		Me.TomboCopyOffsetX_Image.Size = New System.Drawing.Size(16, 16)
		Me.TomboCopyOffsetX_Image.TabIndex = 13
		Me.TomboCopyOffsetX_Image.TabStop = False
		'
		'TomboCopyOffset_Label
		'
		Me.TomboCopyOffset_Label.BackColor = System.Drawing.SystemColors.Control
		Me.TomboCopyOffset_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboCopyOffset_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboCopyOffset_Label.Location = New System.Drawing.Point(8, 151)
		Me.TomboCopyOffset_Label.Name = "TomboCopyOffset_Label"
		Me.TomboCopyOffset_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboCopyOffset_Label.Size = New System.Drawing.Size(128, 19)
		Me.TomboCopyOffset_Label.TabIndex = 9
		Me.TomboCopyOffset_Label.Text = "連続間隔"
		'
		'TomboSizeAdjust_Check
		'
		Me.TomboSizeAdjust_Check.BackColor = System.Drawing.SystemColors.Control
		Me.TomboSizeAdjust_Check.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboSizeAdjust_Check.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboSizeAdjust_Check.Location = New System.Drawing.Point(8, 81)
		Me.TomboSizeAdjust_Check.Name = "TomboSizeAdjust_Check"
		Me.TomboSizeAdjust_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboSizeAdjust_Check.Size = New System.Drawing.Size(177, 18)
		Me.TomboSizeAdjust_Check.TabIndex = 5
		Me.TomboSizeAdjust_Check.Text = "距離補正あり"
		Me.TomboSizeAdjust_Check.UseVisualStyleBackColor = False
		'
		'TomboCopyCountY_UpDown
		'
		Me.TomboCopyCountY_UpDown.InterceptArrowKeys = False
		Me.TomboCopyCountY_UpDown.Location = New System.Drawing.Point(112, 121)
		Me.TomboCopyCountY_UpDown.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
		Me.TomboCopyCountY_UpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.TomboCopyCountY_UpDown.Name = "TomboCopyCountY_UpDown"
		Me.TomboCopyCountY_UpDown.Size = New System.Drawing.Size(75, 19)
		Me.TomboCopyCountY_UpDown.TabIndex = 4
		Me.TomboCopyCountY_UpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'TomboCopyCountX_UpDown
		'
		Me.TomboCopyCountX_UpDown.InterceptArrowKeys = False
		Me.TomboCopyCountX_UpDown.Location = New System.Drawing.Point(23, 121)
		Me.TomboCopyCountX_UpDown.Maximum = New Decimal(New Integer() {99, 0, 0, 0})
		Me.TomboCopyCountX_UpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.TomboCopyCountX_UpDown.Name = "TomboCopyCountX_UpDown"
		Me.TomboCopyCountX_UpDown.Size = New System.Drawing.Size(75, 19)
		Me.TomboCopyCountX_UpDown.TabIndex = 3
		Me.TomboCopyCountX_UpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'TomboSearchPosAfter_Frame
		'
		Me.TomboSearchPosAfter_Frame.BackColor = System.Drawing.SystemColors.Control
		Me.TomboSearchPosAfter_Frame.Controls.Add(Me.TomboSearchPosAfter3_Option)
		Me.TomboSearchPosAfter_Frame.Controls.Add(Me.TomboSearchPosAfter2_Option)
		Me.TomboSearchPosAfter_Frame.Controls.Add(Me.TomboSearchPosAfter1_Option)
		Me.TomboSearchPosAfter_Frame.Controls.Add(Me.TomboSearchPosAfter3_LB_Option)
		Me.TomboSearchPosAfter_Frame.Controls.Add(Me.TomboSearchPosAfter2_LB_Option)
		Me.TomboSearchPosAfter_Frame.Controls.Add(Me.TomboSearchPosAfter1_LB_Option)
		Me.TomboSearchPosAfter_Frame.Controls.Add(Me.TomboSearchPosAfter4_Option)
		Me.TomboSearchPosAfter_Frame.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboSearchPosAfter_Frame.Location = New System.Drawing.Point(203, 112)
		Me.TomboSearchPosAfter_Frame.Name = "TomboSearchPosAfter_Frame"
		Me.TomboSearchPosAfter_Frame.Padding = New System.Windows.Forms.Padding(0)
		Me.TomboSearchPosAfter_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboSearchPosAfter_Frame.Size = New System.Drawing.Size(177, 73)
		Me.TomboSearchPosAfter_Frame.TabIndex = 2
		Me.TomboSearchPosAfter_Frame.TabStop = False
		Me.TomboSearchPosAfter_Frame.Text = "２回目以降の検出箇所"
		'
		'TomboSearchPosAfter3_Option
		'
		Me.TomboSearchPosAfter3_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.TomboSearchPosAfter3_Option.BackColor = System.Drawing.SystemColors.Control
		Me.TomboSearchPosAfter3_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboSearchPosAfter3_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboSearchPosAfter3_Option.Image = CType(resources.GetObject("TomboSearchPosAfter3_Option.Image"), System.Drawing.Image)
		Me.Option7.SetIndex(Me.TomboSearchPosAfter3_Option, CType(2, Short))
		Me.TomboSearchPosAfter3_Option.Location = New System.Drawing.Point(88, 24)
		Me.TomboSearchPosAfter3_Option.Name = "TomboSearchPosAfter3_Option"
		Me.TomboSearchPosAfter3_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboSearchPosAfter3_Option.Size = New System.Drawing.Size(40, 40)
		Me.TomboSearchPosAfter3_Option.TabIndex = 2
		Me.TomboSearchPosAfter3_Option.TabStop = True
		Me.TomboSearchPosAfter3_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.TomboSearchPosAfter3_Option.UseVisualStyleBackColor = False
		'
		'TomboSearchPosAfter2_Option
		'
		Me.TomboSearchPosAfter2_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.TomboSearchPosAfter2_Option.BackColor = System.Drawing.SystemColors.Control
		Me.TomboSearchPosAfter2_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboSearchPosAfter2_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboSearchPosAfter2_Option.Image = CType(resources.GetObject("TomboSearchPosAfter2_Option.Image"), System.Drawing.Image)
		Me.Option7.SetIndex(Me.TomboSearchPosAfter2_Option, CType(1, Short))
		Me.TomboSearchPosAfter2_Option.Location = New System.Drawing.Point(48, 24)
		Me.TomboSearchPosAfter2_Option.Name = "TomboSearchPosAfter2_Option"
		Me.TomboSearchPosAfter2_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboSearchPosAfter2_Option.Size = New System.Drawing.Size(40, 40)
		Me.TomboSearchPosAfter2_Option.TabIndex = 1
		Me.TomboSearchPosAfter2_Option.TabStop = True
		Me.TomboSearchPosAfter2_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.TomboSearchPosAfter2_Option.UseVisualStyleBackColor = False
		'
		'TomboSearchPosAfter1_Option
		'
		Me.TomboSearchPosAfter1_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.TomboSearchPosAfter1_Option.BackColor = System.Drawing.SystemColors.Control
		Me.TomboSearchPosAfter1_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboSearchPosAfter1_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboSearchPosAfter1_Option.Image = CType(resources.GetObject("TomboSearchPosAfter1_Option.Image"), System.Drawing.Image)
		Me.Option7.SetIndex(Me.TomboSearchPosAfter1_Option, CType(0, Short))
		Me.TomboSearchPosAfter1_Option.Location = New System.Drawing.Point(8, 24)
		Me.TomboSearchPosAfter1_Option.Name = "TomboSearchPosAfter1_Option"
		Me.TomboSearchPosAfter1_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboSearchPosAfter1_Option.Size = New System.Drawing.Size(40, 40)
		Me.TomboSearchPosAfter1_Option.TabIndex = 0
		Me.TomboSearchPosAfter1_Option.TabStop = True
		Me.TomboSearchPosAfter1_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.TomboSearchPosAfter1_Option.UseVisualStyleBackColor = False
		'
		'TomboSearchPosAfter3_LB_Option
		'
		Me.TomboSearchPosAfter3_LB_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.TomboSearchPosAfter3_LB_Option.BackColor = System.Drawing.SystemColors.Control
		Me.TomboSearchPosAfter3_LB_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboSearchPosAfter3_LB_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboSearchPosAfter3_LB_Option.Image = CType(resources.GetObject("TomboSearchPosAfter3_LB_Option.Image"), System.Drawing.Image)
		Me.TomboSearchPosAfter3_LB_Option.Location = New System.Drawing.Point(88, 24)
		Me.TomboSearchPosAfter3_LB_Option.Name = "TomboSearchPosAfter3_LB_Option"
		Me.TomboSearchPosAfter3_LB_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboSearchPosAfter3_LB_Option.Size = New System.Drawing.Size(40, 40)
		Me.TomboSearchPosAfter3_LB_Option.TabIndex = 6
		Me.TomboSearchPosAfter3_LB_Option.TabStop = True
		Me.TomboSearchPosAfter3_LB_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.TomboSearchPosAfter3_LB_Option.UseVisualStyleBackColor = False
		Me.TomboSearchPosAfter3_LB_Option.Visible = False
		'
		'TomboSearchPosAfter2_LB_Option
		'
		Me.TomboSearchPosAfter2_LB_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.TomboSearchPosAfter2_LB_Option.BackColor = System.Drawing.SystemColors.Control
		Me.TomboSearchPosAfter2_LB_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboSearchPosAfter2_LB_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboSearchPosAfter2_LB_Option.Image = CType(resources.GetObject("TomboSearchPosAfter2_LB_Option.Image"), System.Drawing.Image)
		Me.TomboSearchPosAfter2_LB_Option.Location = New System.Drawing.Point(48, 24)
		Me.TomboSearchPosAfter2_LB_Option.Name = "TomboSearchPosAfter2_LB_Option"
		Me.TomboSearchPosAfter2_LB_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboSearchPosAfter2_LB_Option.Size = New System.Drawing.Size(40, 40)
		Me.TomboSearchPosAfter2_LB_Option.TabIndex = 5
		Me.TomboSearchPosAfter2_LB_Option.TabStop = True
		Me.TomboSearchPosAfter2_LB_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.TomboSearchPosAfter2_LB_Option.UseVisualStyleBackColor = False
		Me.TomboSearchPosAfter2_LB_Option.Visible = False
		'
		'TomboSearchPosAfter1_LB_Option
		'
		Me.TomboSearchPosAfter1_LB_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.TomboSearchPosAfter1_LB_Option.BackColor = System.Drawing.SystemColors.Control
		Me.TomboSearchPosAfter1_LB_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboSearchPosAfter1_LB_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboSearchPosAfter1_LB_Option.Image = CType(resources.GetObject("TomboSearchPosAfter1_LB_Option.Image"), System.Drawing.Image)
		Me.TomboSearchPosAfter1_LB_Option.Location = New System.Drawing.Point(8, 24)
		Me.TomboSearchPosAfter1_LB_Option.Name = "TomboSearchPosAfter1_LB_Option"
		Me.TomboSearchPosAfter1_LB_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboSearchPosAfter1_LB_Option.Size = New System.Drawing.Size(40, 40)
		Me.TomboSearchPosAfter1_LB_Option.TabIndex = 4
		Me.TomboSearchPosAfter1_LB_Option.TabStop = True
		Me.TomboSearchPosAfter1_LB_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.TomboSearchPosAfter1_LB_Option.UseVisualStyleBackColor = False
		Me.TomboSearchPosAfter1_LB_Option.Visible = False
		'
		'TomboSearchPosAfter4_Option
		'
		Me.TomboSearchPosAfter4_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.TomboSearchPosAfter4_Option.BackColor = System.Drawing.SystemColors.Control
		Me.TomboSearchPosAfter4_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboSearchPosAfter4_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboSearchPosAfter4_Option.Image = CType(resources.GetObject("TomboSearchPosAfter4_Option.Image"), System.Drawing.Image)
		Me.Option7.SetIndex(Me.TomboSearchPosAfter4_Option, CType(3, Short))
		Me.TomboSearchPosAfter4_Option.Location = New System.Drawing.Point(128, 24)
		Me.TomboSearchPosAfter4_Option.Name = "TomboSearchPosAfter4_Option"
		Me.TomboSearchPosAfter4_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboSearchPosAfter4_Option.Size = New System.Drawing.Size(40, 40)
		Me.TomboSearchPosAfter4_Option.TabIndex = 3
		Me.TomboSearchPosAfter4_Option.TabStop = True
		Me.TomboSearchPosAfter4_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.TomboSearchPosAfter4_Option.UseVisualStyleBackColor = False
		'
		'TomboSearchPosFirst_Frame
		'
		Me.TomboSearchPosFirst_Frame.BackColor = System.Drawing.SystemColors.Control
		Me.TomboSearchPosFirst_Frame.Controls.Add(Me.TomboSearchPosFirst3_Option)
		Me.TomboSearchPosFirst_Frame.Controls.Add(Me.TomboSearchPosFirst2_Option)
		Me.TomboSearchPosFirst_Frame.Controls.Add(Me.TomboSearchPosFirst1_Option)
		Me.TomboSearchPosFirst_Frame.Controls.Add(Me.TomboSearchPosFirst3_LB_Option)
		Me.TomboSearchPosFirst_Frame.Controls.Add(Me.TomboSearchPosFirst2_LB_Option)
		Me.TomboSearchPosFirst_Frame.Controls.Add(Me.TomboSearchPosFirst1_LB_Option)
		Me.TomboSearchPosFirst_Frame.Controls.Add(Me.TomboSearchPosFirst4_Option)
		Me.TomboSearchPosFirst_Frame.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboSearchPosFirst_Frame.Location = New System.Drawing.Point(203, 33)
		Me.TomboSearchPosFirst_Frame.Name = "TomboSearchPosFirst_Frame"
		Me.TomboSearchPosFirst_Frame.Padding = New System.Windows.Forms.Padding(0)
		Me.TomboSearchPosFirst_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboSearchPosFirst_Frame.Size = New System.Drawing.Size(177, 73)
		Me.TomboSearchPosFirst_Frame.TabIndex = 1
		Me.TomboSearchPosFirst_Frame.TabStop = False
		Me.TomboSearchPosFirst_Frame.Text = "最初の検出箇所"
		'
		'TomboSearchPosFirst3_Option
		'
		Me.TomboSearchPosFirst3_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.TomboSearchPosFirst3_Option.BackColor = System.Drawing.SystemColors.Control
		Me.TomboSearchPosFirst3_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboSearchPosFirst3_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboSearchPosFirst3_Option.Image = CType(resources.GetObject("TomboSearchPosFirst3_Option.Image"), System.Drawing.Image)
		Me.Option6.SetIndex(Me.TomboSearchPosFirst3_Option, CType(2, Short))
		Me.TomboSearchPosFirst3_Option.Location = New System.Drawing.Point(88, 24)
		Me.TomboSearchPosFirst3_Option.Name = "TomboSearchPosFirst3_Option"
		Me.TomboSearchPosFirst3_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboSearchPosFirst3_Option.Size = New System.Drawing.Size(40, 40)
		Me.TomboSearchPosFirst3_Option.TabIndex = 2
		Me.TomboSearchPosFirst3_Option.TabStop = True
		Me.TomboSearchPosFirst3_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.TomboSearchPosFirst3_Option.UseVisualStyleBackColor = False
		'
		'TomboSearchPosFirst2_Option
		'
		Me.TomboSearchPosFirst2_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.TomboSearchPosFirst2_Option.BackColor = System.Drawing.SystemColors.Control
		Me.TomboSearchPosFirst2_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboSearchPosFirst2_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboSearchPosFirst2_Option.Image = CType(resources.GetObject("TomboSearchPosFirst2_Option.Image"), System.Drawing.Image)
		Me.Option6.SetIndex(Me.TomboSearchPosFirst2_Option, CType(1, Short))
		Me.TomboSearchPosFirst2_Option.Location = New System.Drawing.Point(48, 24)
		Me.TomboSearchPosFirst2_Option.Name = "TomboSearchPosFirst2_Option"
		Me.TomboSearchPosFirst2_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboSearchPosFirst2_Option.Size = New System.Drawing.Size(40, 40)
		Me.TomboSearchPosFirst2_Option.TabIndex = 1
		Me.TomboSearchPosFirst2_Option.TabStop = True
		Me.TomboSearchPosFirst2_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.TomboSearchPosFirst2_Option.UseVisualStyleBackColor = False
		'
		'TomboSearchPosFirst1_Option
		'
		Me.TomboSearchPosFirst1_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.TomboSearchPosFirst1_Option.BackColor = System.Drawing.SystemColors.Control
		Me.TomboSearchPosFirst1_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboSearchPosFirst1_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboSearchPosFirst1_Option.Image = CType(resources.GetObject("TomboSearchPosFirst1_Option.Image"), System.Drawing.Image)
		Me.Option6.SetIndex(Me.TomboSearchPosFirst1_Option, CType(0, Short))
		Me.TomboSearchPosFirst1_Option.Location = New System.Drawing.Point(8, 24)
		Me.TomboSearchPosFirst1_Option.Name = "TomboSearchPosFirst1_Option"
		Me.TomboSearchPosFirst1_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboSearchPosFirst1_Option.Size = New System.Drawing.Size(40, 40)
		Me.TomboSearchPosFirst1_Option.TabIndex = 0
		Me.TomboSearchPosFirst1_Option.TabStop = True
		Me.TomboSearchPosFirst1_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.TomboSearchPosFirst1_Option.UseVisualStyleBackColor = False
		'
		'TomboSearchPosFirst3_LB_Option
		'
		Me.TomboSearchPosFirst3_LB_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.TomboSearchPosFirst3_LB_Option.BackColor = System.Drawing.SystemColors.Control
		Me.TomboSearchPosFirst3_LB_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboSearchPosFirst3_LB_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboSearchPosFirst3_LB_Option.Image = CType(resources.GetObject("TomboSearchPosFirst3_LB_Option.Image"), System.Drawing.Image)
		Me.TomboSearchPosFirst3_LB_Option.Location = New System.Drawing.Point(88, 24)
		Me.TomboSearchPosFirst3_LB_Option.Name = "TomboSearchPosFirst3_LB_Option"
		Me.TomboSearchPosFirst3_LB_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboSearchPosFirst3_LB_Option.Size = New System.Drawing.Size(40, 40)
		Me.TomboSearchPosFirst3_LB_Option.TabIndex = 6
		Me.TomboSearchPosFirst3_LB_Option.TabStop = True
		Me.TomboSearchPosFirst3_LB_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.TomboSearchPosFirst3_LB_Option.UseVisualStyleBackColor = False
		Me.TomboSearchPosFirst3_LB_Option.Visible = False
		'
		'TomboSearchPosFirst2_LB_Option
		'
		Me.TomboSearchPosFirst2_LB_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.TomboSearchPosFirst2_LB_Option.BackColor = System.Drawing.SystemColors.Control
		Me.TomboSearchPosFirst2_LB_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboSearchPosFirst2_LB_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboSearchPosFirst2_LB_Option.Image = CType(resources.GetObject("TomboSearchPosFirst2_LB_Option.Image"), System.Drawing.Image)
		Me.TomboSearchPosFirst2_LB_Option.Location = New System.Drawing.Point(48, 24)
		Me.TomboSearchPosFirst2_LB_Option.Name = "TomboSearchPosFirst2_LB_Option"
		Me.TomboSearchPosFirst2_LB_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboSearchPosFirst2_LB_Option.Size = New System.Drawing.Size(40, 40)
		Me.TomboSearchPosFirst2_LB_Option.TabIndex = 5
		Me.TomboSearchPosFirst2_LB_Option.TabStop = True
		Me.TomboSearchPosFirst2_LB_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.TomboSearchPosFirst2_LB_Option.UseVisualStyleBackColor = False
		Me.TomboSearchPosFirst2_LB_Option.Visible = False
		'
		'TomboSearchPosFirst1_LB_Option
		'
		Me.TomboSearchPosFirst1_LB_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.TomboSearchPosFirst1_LB_Option.BackColor = System.Drawing.SystemColors.Control
		Me.TomboSearchPosFirst1_LB_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboSearchPosFirst1_LB_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboSearchPosFirst1_LB_Option.Image = CType(resources.GetObject("TomboSearchPosFirst1_LB_Option.Image"), System.Drawing.Image)
		Me.TomboSearchPosFirst1_LB_Option.Location = New System.Drawing.Point(8, 24)
		Me.TomboSearchPosFirst1_LB_Option.Name = "TomboSearchPosFirst1_LB_Option"
		Me.TomboSearchPosFirst1_LB_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboSearchPosFirst1_LB_Option.Size = New System.Drawing.Size(40, 40)
		Me.TomboSearchPosFirst1_LB_Option.TabIndex = 1
		Me.TomboSearchPosFirst1_LB_Option.TabStop = True
		Me.TomboSearchPosFirst1_LB_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.TomboSearchPosFirst1_LB_Option.UseVisualStyleBackColor = False
		Me.TomboSearchPosFirst1_LB_Option.Visible = False
		'
		'TomboSearchPosFirst4_Option
		'
		Me.TomboSearchPosFirst4_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.TomboSearchPosFirst4_Option.BackColor = System.Drawing.SystemColors.Control
		Me.TomboSearchPosFirst4_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboSearchPosFirst4_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboSearchPosFirst4_Option.Image = CType(resources.GetObject("TomboSearchPosFirst4_Option.Image"), System.Drawing.Image)
		Me.Option6.SetIndex(Me.TomboSearchPosFirst4_Option, CType(3, Short))
		Me.TomboSearchPosFirst4_Option.Location = New System.Drawing.Point(128, 24)
		Me.TomboSearchPosFirst4_Option.Name = "TomboSearchPosFirst4_Option"
		Me.TomboSearchPosFirst4_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboSearchPosFirst4_Option.Size = New System.Drawing.Size(40, 40)
		Me.TomboSearchPosFirst4_Option.TabIndex = 3
		Me.TomboSearchPosFirst4_Option.TabStop = True
		Me.TomboSearchPosFirst4_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.TomboSearchPosFirst4_Option.UseVisualStyleBackColor = False
		'
		'TomboCopyType_Frame
		'
		Me.TomboCopyType_Frame.BackColor = System.Drawing.SystemColors.Control
		Me.TomboCopyType_Frame.Controls.Add(Me.TomboCopyTypeSingle_Option)
		Me.TomboCopyType_Frame.Controls.Add(Me.TomboCopyTypeMulti_Option)
		Me.TomboCopyType_Frame.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboCopyType_Frame.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboCopyType_Frame.Location = New System.Drawing.Point(8, 18)
		Me.TomboCopyType_Frame.Name = "TomboCopyType_Frame"
		Me.TomboCopyType_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboCopyType_Frame.Size = New System.Drawing.Size(105, 57)
		Me.TomboCopyType_Frame.TabIndex = 0
		Me.TomboCopyType_Frame.Text = "設定"
		'
		'TomboCopyTypeSingle_Option
		'
		Me.TomboCopyTypeSingle_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.TomboCopyTypeSingle_Option.BackColor = System.Drawing.SystemColors.Control
		Me.TomboCopyTypeSingle_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboCopyTypeSingle_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboCopyTypeSingle_Option.Image = CType(resources.GetObject("TomboCopyTypeSingle_Option.Image"), System.Drawing.Image)
		Me.Option5.SetIndex(Me.TomboCopyTypeSingle_Option, CType(1, Short))
		Me.TomboCopyTypeSingle_Option.Location = New System.Drawing.Point(49, 8)
		Me.TomboCopyTypeSingle_Option.Name = "TomboCopyTypeSingle_Option"
		Me.TomboCopyTypeSingle_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboCopyTypeSingle_Option.Size = New System.Drawing.Size(40, 40)
		Me.TomboCopyTypeSingle_Option.TabIndex = 1
		Me.TomboCopyTypeSingle_Option.TabStop = True
		Me.TomboCopyTypeSingle_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.TomboCopyTypeSingle_Option.UseVisualStyleBackColor = False
		'
		'TomboCopyTypeMulti_Option
		'
		Me.TomboCopyTypeMulti_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.TomboCopyTypeMulti_Option.BackColor = System.Drawing.SystemColors.Control
		Me.TomboCopyTypeMulti_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboCopyTypeMulti_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboCopyTypeMulti_Option.Image = CType(resources.GetObject("TomboCopyTypeMulti_Option.Image"), System.Drawing.Image)
		Me.Option5.SetIndex(Me.TomboCopyTypeMulti_Option, CType(0, Short))
		Me.TomboCopyTypeMulti_Option.Location = New System.Drawing.Point(9, 8)
		Me.TomboCopyTypeMulti_Option.Name = "TomboCopyTypeMulti_Option"
		Me.TomboCopyTypeMulti_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboCopyTypeMulti_Option.Size = New System.Drawing.Size(40, 40)
		Me.TomboCopyTypeMulti_Option.TabIndex = 0
		Me.TomboCopyTypeMulti_Option.TabStop = True
		Me.TomboCopyTypeMulti_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.TomboCopyTypeMulti_Option.UseVisualStyleBackColor = False
		'
		'TomboCopyCount_Label
		'
		Me.TomboCopyCount_Label.BackColor = System.Drawing.SystemColors.Control
		Me.TomboCopyCount_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboCopyCount_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TomboCopyCount_Label.Location = New System.Drawing.Point(8, 105)
		Me.TomboCopyCount_Label.Name = "TomboCopyCount_Label"
		Me.TomboCopyCount_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TomboCopyCount_Label.Size = New System.Drawing.Size(73, 17)
		Me.TomboCopyCount_Label.TabIndex = 6
		Me.TomboCopyCount_Label.Text = "連続回数"
		'
		'TomboCopyCountY_Image
		'
		Me.TomboCopyCountY_Image.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboCopyCountY_Image.Image = CType(resources.GetObject("TomboCopyCountY_Image.Image"), System.Drawing.Image)
		Me.TomboCopyCountY_Image.Location = New System.Drawing.Point(96, 121)
		Me.TomboCopyCountY_Image.Name = "TomboCopyCountY_Image"
		Me.TomboCopyCountY_Image.Size = New System.Drawing.Size(16, 16)
		Me.TomboCopyCountY_Image.TabIndex = 7
		Me.TomboCopyCountY_Image.TabStop = False
		'
		'TomboCopyCountX_Image
		'
		Me.TomboCopyCountX_Image.Cursor = System.Windows.Forms.Cursors.Default
		Me.TomboCopyCountX_Image.Image = CType(resources.GetObject("TomboCopyCountX_Image.Image"), System.Drawing.Image)
		Me.TomboCopyCountX_Image.Location = New System.Drawing.Point(8, 121)
		Me.TomboCopyCountX_Image.Name = "TomboCopyCountX_Image"
		Me.TomboCopyCountX_Image.Size = New System.Drawing.Size(16, 16)
		Me.TomboCopyCountX_Image.TabIndex = 8
		Me.TomboCopyCountX_Image.TabStop = False
		'
		'ReverseCutDirectionX_Option
		'
		Me.ReverseCutDirectionX_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.ReverseCutDirectionX_Option.BackColor = System.Drawing.SystemColors.Control
		Me.ReverseCutDirectionX_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.ReverseCutDirectionX_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ReverseCutDirectionX_Option.Image = CType(resources.GetObject("ReverseCutDirectionX_Option.Image"), System.Drawing.Image)
		Me.Option8.SetIndex(Me.ReverseCutDirectionX_Option, CType(1, Short))
		Me.ReverseCutDirectionX_Option.Location = New System.Drawing.Point(138, 15)
		Me.ReverseCutDirectionX_Option.Name = "ReverseCutDirectionX_Option"
		Me.ReverseCutDirectionX_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ReverseCutDirectionX_Option.Size = New System.Drawing.Size(40, 40)
		Me.ReverseCutDirectionX_Option.TabIndex = 1
		Me.ReverseCutDirectionX_Option.TabStop = True
		Me.ReverseCutDirectionX_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ReverseCutDirectionX_Option.UseVisualStyleBackColor = False
		'
		'ReverseCutDirectionY_Option
		'
		Me.ReverseCutDirectionY_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.ReverseCutDirectionY_Option.BackColor = System.Drawing.SystemColors.Control
		Me.ReverseCutDirectionY_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.ReverseCutDirectionY_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ReverseCutDirectionY_Option.Image = CType(resources.GetObject("ReverseCutDirectionY_Option.Image"), System.Drawing.Image)
		Me.Option8.SetIndex(Me.ReverseCutDirectionY_Option, CType(0, Short))
		Me.ReverseCutDirectionY_Option.Location = New System.Drawing.Point(90, 15)
		Me.ReverseCutDirectionY_Option.Name = "ReverseCutDirectionY_Option"
		Me.ReverseCutDirectionY_Option.Size = New System.Drawing.Size(40, 40)
		Me.ReverseCutDirectionY_Option.TabIndex = 0
		Me.ReverseCutDirectionY_Option.TabStop = True
		Me.ReverseCutDirectionY_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.ReverseCutDirectionY_Option.UseVisualStyleBackColor = False
		'
		'ReverseCut_Check
		'
		Me.ReverseCut_Check.AutoSize = True
		Me.ReverseCut_Check.BackColor = System.Drawing.SystemColors.Control
		Me.ReverseCut_Check.Cursor = System.Windows.Forms.Cursors.Default
		Me.ReverseCut_Check.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ReverseCut_Check.Location = New System.Drawing.Point(8, 0)
		Me.ReverseCut_Check.Name = "ReverseCut_Check"
		Me.ReverseCut_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ReverseCut_Check.Size = New System.Drawing.Size(100, 16)
		Me.ReverseCut_Check.TabIndex = 14
		Me.ReverseCut_Check.Text = "裏面カットモード"
		Me.ReverseCut_Check.UseVisualStyleBackColor = False
		'
		'DivideCut_Check
		'
		Me.DivideCut_Check.BackColor = System.Drawing.SystemColors.Control
		Me.DivideCut_Check.Cursor = System.Windows.Forms.Cursors.Default
		Me.DivideCut_Check.ForeColor = System.Drawing.SystemColors.ControlText
		Me.DivideCut_Check.Location = New System.Drawing.Point(6, 39)
		Me.DivideCut_Check.Name = "DivideCut_Check"
		Me.DivideCut_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.DivideCut_Check.Size = New System.Drawing.Size(153, 25)
		Me.DivideCut_Check.TabIndex = 8
		Me.DivideCut_Check.Text = "線分の自動分割カット"
		Me.DivideCut_Check.UseVisualStyleBackColor = False
		'
		'OutputFile_Check
		'
		Me.OutputFile_Check.BackColor = System.Drawing.SystemColors.Control
		Me.OutputFile_Check.Cursor = System.Windows.Forms.Cursors.Default
		Me.OutputFile_Check.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OutputFile_Check.Location = New System.Drawing.Point(6, 18)
		Me.OutputFile_Check.Name = "OutputFile_Check"
		Me.OutputFile_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OutputFile_Check.Size = New System.Drawing.Size(145, 18)
		Me.OutputFile_Check.TabIndex = 4
		Me.OutputFile_Check.Text = "ファイルへ出力"
		Me.OutputFile_Check.UseVisualStyleBackColor = False
		'
		'OffsetSetting_Frame
		'
		Me.OffsetSetting_Frame.BackColor = System.Drawing.SystemColors.Control
		Me.OffsetSetting_Frame.Controls.Add(Me.OffsetSetting_Panel)
		Me.OffsetSetting_Frame.Controls.Add(Me.OffsetSettingX_Text)
		Me.OffsetSetting_Frame.Controls.Add(Me.OffsetSettingY_Text)
		Me.OffsetSetting_Frame.Controls.Add(Me.OffsetSettingX_Label)
		Me.OffsetSetting_Frame.Controls.Add(Me.OffsetSettingY_Label)
		Me.OffsetSetting_Frame.Controls.Add(Me.OffsetSettingXUnit_Label)
		Me.OffsetSetting_Frame.Controls.Add(Me.OffsetSettingYUnit_Label)
		Me.OffsetSetting_Frame.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OffsetSetting_Frame.Location = New System.Drawing.Point(8, 12)
		Me.OffsetSetting_Frame.Name = "OffsetSetting_Frame"
		Me.OffsetSetting_Frame.Padding = New System.Windows.Forms.Padding(0)
		Me.OffsetSetting_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OffsetSetting_Frame.Size = New System.Drawing.Size(390, 110)
		Me.OffsetSetting_Frame.TabIndex = 2
		Me.OffsetSetting_Frame.TabStop = False
		Me.OffsetSetting_Frame.Text = "オフセット指定"
		'
		'OffsetSetting_Panel
		'
		Me.OffsetSetting_Panel.BackColor = System.Drawing.SystemColors.Control
		Me.OffsetSetting_Panel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.OffsetSetting_Panel.Controls.Add(Me.ShapeContainer1)
		Me.OffsetSetting_Panel.Cursor = System.Windows.Forms.Cursors.Default
		Me.OffsetSetting_Panel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OffsetSetting_Panel.Location = New System.Drawing.Point(220, 15)
		Me.OffsetSetting_Panel.Name = "OffsetSetting_Panel"
		Me.OffsetSetting_Panel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OffsetSetting_Panel.Size = New System.Drawing.Size(151, 87)
		Me.OffsetSetting_Panel.TabIndex = 6
		Me.OffsetSetting_Panel.TabStop = True
		'
		'OffsetSettingX_Text
		'
		Me.OffsetSettingX_Text.BackColor = System.Drawing.SystemColors.Window
		Me.OffsetSettingX_Text.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.OffsetSettingX_Text.ForeColor = System.Drawing.SystemColors.WindowText
		Me.OffsetSettingX_Text.Location = New System.Drawing.Point(64, 35)
		Me.OffsetSettingX_Text.MaxLength = 0
		Me.OffsetSettingX_Text.Multiline = True
		Me.OffsetSettingX_Text.Name = "OffsetSettingX_Text"
		Me.OffsetSettingX_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OffsetSettingX_Text.Size = New System.Drawing.Size(57, 22)
		Me.OffsetSettingX_Text.TabIndex = 0
		Me.OffsetSettingX_Text.Text = "0"
		Me.OffsetSettingX_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'OffsetSettingY_Text
		'
		Me.OffsetSettingY_Text.BackColor = System.Drawing.SystemColors.Window
		Me.OffsetSettingY_Text.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.OffsetSettingY_Text.ForeColor = System.Drawing.SystemColors.WindowText
		Me.OffsetSettingY_Text.Location = New System.Drawing.Point(64, 61)
		Me.OffsetSettingY_Text.MaxLength = 0
		Me.OffsetSettingY_Text.Multiline = True
		Me.OffsetSettingY_Text.Name = "OffsetSettingY_Text"
		Me.OffsetSettingY_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OffsetSettingY_Text.Size = New System.Drawing.Size(57, 21)
		Me.OffsetSettingY_Text.TabIndex = 1
		Me.OffsetSettingY_Text.Text = "0"
		Me.OffsetSettingY_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'OffsetSettingX_Label
		'
		Me.OffsetSettingX_Label.AutoSize = True
		Me.OffsetSettingX_Label.BackColor = System.Drawing.SystemColors.Control
		Me.OffsetSettingX_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.OffsetSettingX_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OffsetSettingX_Label.Location = New System.Drawing.Point(40, 38)
		Me.OffsetSettingX_Label.Name = "OffsetSettingX_Label"
		Me.OffsetSettingX_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OffsetSettingX_Label.Size = New System.Drawing.Size(12, 12)
		Me.OffsetSettingX_Label.TabIndex = 5
		Me.OffsetSettingX_Label.Text = "X"
		'
		'OffsetSettingY_Label
		'
		Me.OffsetSettingY_Label.AutoSize = True
		Me.OffsetSettingY_Label.BackColor = System.Drawing.SystemColors.Control
		Me.OffsetSettingY_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.OffsetSettingY_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OffsetSettingY_Label.Location = New System.Drawing.Point(40, 67)
		Me.OffsetSettingY_Label.Name = "OffsetSettingY_Label"
		Me.OffsetSettingY_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OffsetSettingY_Label.Size = New System.Drawing.Size(12, 12)
		Me.OffsetSettingY_Label.TabIndex = 4
		Me.OffsetSettingY_Label.Text = "Y"
		'
		'OffsetSettingXUnit_Label
		'
		Me.OffsetSettingXUnit_Label.AutoSize = True
		Me.OffsetSettingXUnit_Label.BackColor = System.Drawing.SystemColors.Control
		Me.OffsetSettingXUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.OffsetSettingXUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OffsetSettingXUnit_Label.Location = New System.Drawing.Point(125, 45)
		Me.OffsetSettingXUnit_Label.Name = "OffsetSettingXUnit_Label"
		Me.OffsetSettingXUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OffsetSettingXUnit_Label.Size = New System.Drawing.Size(23, 12)
		Me.OffsetSettingXUnit_Label.TabIndex = 3
		Me.OffsetSettingXUnit_Label.Text = "mm"
		'
		'OffsetSettingYUnit_Label
		'
		Me.OffsetSettingYUnit_Label.AutoSize = True
		Me.OffsetSettingYUnit_Label.BackColor = System.Drawing.SystemColors.Control
		Me.OffsetSettingYUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.OffsetSettingYUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OffsetSettingYUnit_Label.Location = New System.Drawing.Point(125, 70)
		Me.OffsetSettingYUnit_Label.Name = "OffsetSettingYUnit_Label"
		Me.OffsetSettingYUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OffsetSettingYUnit_Label.Size = New System.Drawing.Size(23, 12)
		Me.OffsetSettingYUnit_Label.TabIndex = 2
		Me.OffsetSettingYUnit_Label.Text = "mm"
		'
		'Cancel_Button
		'
		Me.Cancel_Button.BackColor = System.Drawing.SystemColors.Control
		Me.Cancel_Button.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Cancel_Button.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cancel_Button.Location = New System.Drawing.Point(735, 488)
		Me.Cancel_Button.Name = "Cancel_Button"
		Me.Cancel_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cancel_Button.Size = New System.Drawing.Size(121, 41)
		Me.Cancel_Button.TabIndex = 6
		Me.Cancel_Button.Text = "ｷｬﾝｾﾙ"
		Me.Cancel_Button.UseVisualStyleBackColor = False
		'
		'Output_Button
		'
		Me.Output_Button.BackColor = System.Drawing.SystemColors.Control
		Me.Output_Button.Cursor = System.Windows.Forms.Cursors.Default
		Me.Output_Button.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Output_Button.Location = New System.Drawing.Point(598, 488)
		Me.Output_Button.Name = "Output_Button"
		Me.Output_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Output_Button.Size = New System.Drawing.Size(121, 41)
		Me.Output_Button.TabIndex = 5
		Me.Output_Button.Text = "出力"
		Me.Output_Button.UseVisualStyleBackColor = False
		'
		'CutArea_Button
		'
		Me.CutArea_Button.BackColor = System.Drawing.SystemColors.Control
		Me.CutArea_Button.Cursor = System.Windows.Forms.Cursors.Default
		Me.CutArea_Button.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CutArea_Button.Location = New System.Drawing.Point(752, 57)
		Me.CutArea_Button.Name = "CutArea_Button"
		Me.CutArea_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CutArea_Button.Size = New System.Drawing.Size(104, 33)
		Me.CutArea_Button.TabIndex = 3
		Me.CutArea_Button.Text = "出力範囲 (&L)"
		Me.CutArea_Button.UseVisualStyleBackColor = False
		'
		'EndHeadLocate_Frame
		'
		Me.EndHeadLocate_Frame.BackColor = System.Drawing.SystemColors.Control
		Me.EndHeadLocate_Frame.Controls.Add(Me.EndHeadLocateOffset_Frame)
		Me.EndHeadLocate_Frame.Controls.Add(Me.EndHeadLocate_Label)
		Me.EndHeadLocate_Frame.Controls.Add(Me.EndHeadLocate_ComboBox)
		Me.EndHeadLocate_Frame.Controls.Add(Me.EndHeadLocate_Check)
		Me.EndHeadLocate_Frame.ForeColor = System.Drawing.SystemColors.ControlText
		Me.EndHeadLocate_Frame.Location = New System.Drawing.Point(414, 88)
		Me.EndHeadLocate_Frame.Name = "EndHeadLocate_Frame"
		Me.EndHeadLocate_Frame.Padding = New System.Windows.Forms.Padding(0)
		Me.EndHeadLocate_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.EndHeadLocate_Frame.Size = New System.Drawing.Size(313, 110)
		Me.EndHeadLocate_Frame.TabIndex = 2
		Me.EndHeadLocate_Frame.TabStop = False
		'
		'EndHeadLocateOffset_Frame
		'
		Me.EndHeadLocateOffset_Frame.Controls.Add(Me.EndHeadLocateOffsetY_Text)
		Me.EndHeadLocateOffset_Frame.Controls.Add(Me.EndHeadLocateOffsetY_Label)
		Me.EndHeadLocateOffset_Frame.Controls.Add(Me.EndHeadLocateOffsetYUnit_Label)
		Me.EndHeadLocateOffset_Frame.Controls.Add(Me.EndHeadLocateOffsetX_Text)
		Me.EndHeadLocateOffset_Frame.Controls.Add(Me.EndHeadLocateOffsetX_Label)
		Me.EndHeadLocateOffset_Frame.Controls.Add(Me.EndHeadLocateOffsetXUnit_Label)
		Me.EndHeadLocateOffset_Frame.Location = New System.Drawing.Point(160, 27)
		Me.EndHeadLocateOffset_Frame.Name = "EndHeadLocateOffset_Frame"
		Me.EndHeadLocateOffset_Frame.Size = New System.Drawing.Size(136, 68)
		Me.EndHeadLocateOffset_Frame.TabIndex = 23
		Me.EndHeadLocateOffset_Frame.TabStop = False
		Me.EndHeadLocateOffset_Frame.Text = "オフセット"
		'
		'EndHeadLocateOffsetY_Text
		'
		Me.EndHeadLocateOffsetY_Text.BackColor = System.Drawing.SystemColors.Window
		Me.EndHeadLocateOffsetY_Text.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.EndHeadLocateOffsetY_Text.ForeColor = System.Drawing.SystemColors.WindowText
		Me.EndHeadLocateOffsetY_Text.Location = New System.Drawing.Point(34, 38)
		Me.EndHeadLocateOffsetY_Text.MaxLength = 0
		Me.EndHeadLocateOffsetY_Text.Multiline = True
		Me.EndHeadLocateOffsetY_Text.Name = "EndHeadLocateOffsetY_Text"
		Me.EndHeadLocateOffsetY_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.EndHeadLocateOffsetY_Text.Size = New System.Drawing.Size(57, 20)
		Me.EndHeadLocateOffsetY_Text.TabIndex = 23
		Me.EndHeadLocateOffsetY_Text.Text = "0"
		Me.EndHeadLocateOffsetY_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'EndHeadLocateOffsetY_Label
		'
		Me.EndHeadLocateOffsetY_Label.AutoSize = True
		Me.EndHeadLocateOffsetY_Label.BackColor = System.Drawing.SystemColors.Control
		Me.EndHeadLocateOffsetY_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.EndHeadLocateOffsetY_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.EndHeadLocateOffsetY_Label.Location = New System.Drawing.Point(10, 41)
		Me.EndHeadLocateOffsetY_Label.Name = "EndHeadLocateOffsetY_Label"
		Me.EndHeadLocateOffsetY_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.EndHeadLocateOffsetY_Label.Size = New System.Drawing.Size(12, 12)
		Me.EndHeadLocateOffsetY_Label.TabIndex = 25
		Me.EndHeadLocateOffsetY_Label.Text = "Y"
		'
		'EndHeadLocateOffsetYUnit_Label
		'
		Me.EndHeadLocateOffsetYUnit_Label.AutoSize = True
		Me.EndHeadLocateOffsetYUnit_Label.BackColor = System.Drawing.SystemColors.Control
		Me.EndHeadLocateOffsetYUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.EndHeadLocateOffsetYUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.EndHeadLocateOffsetYUnit_Label.Location = New System.Drawing.Point(98, 45)
		Me.EndHeadLocateOffsetYUnit_Label.Name = "EndHeadLocateOffsetYUnit_Label"
		Me.EndHeadLocateOffsetYUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.EndHeadLocateOffsetYUnit_Label.Size = New System.Drawing.Size(23, 12)
		Me.EndHeadLocateOffsetYUnit_Label.TabIndex = 24
		Me.EndHeadLocateOffsetYUnit_Label.Text = "mm"
		'
		'EndHeadLocateOffsetX_Text
		'
		Me.EndHeadLocateOffsetX_Text.BackColor = System.Drawing.SystemColors.Window
		Me.EndHeadLocateOffsetX_Text.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.EndHeadLocateOffsetX_Text.ForeColor = System.Drawing.SystemColors.WindowText
		Me.EndHeadLocateOffsetX_Text.Location = New System.Drawing.Point(34, 14)
		Me.EndHeadLocateOffsetX_Text.MaxLength = 0
		Me.EndHeadLocateOffsetX_Text.Multiline = True
		Me.EndHeadLocateOffsetX_Text.Name = "EndHeadLocateOffsetX_Text"
		Me.EndHeadLocateOffsetX_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.EndHeadLocateOffsetX_Text.Size = New System.Drawing.Size(57, 20)
		Me.EndHeadLocateOffsetX_Text.TabIndex = 20
		Me.EndHeadLocateOffsetX_Text.Text = "0"
		Me.EndHeadLocateOffsetX_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'EndHeadLocateOffsetX_Label
		'
		Me.EndHeadLocateOffsetX_Label.AutoSize = True
		Me.EndHeadLocateOffsetX_Label.BackColor = System.Drawing.SystemColors.Control
		Me.EndHeadLocateOffsetX_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.EndHeadLocateOffsetX_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.EndHeadLocateOffsetX_Label.Location = New System.Drawing.Point(10, 17)
		Me.EndHeadLocateOffsetX_Label.Name = "EndHeadLocateOffsetX_Label"
		Me.EndHeadLocateOffsetX_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.EndHeadLocateOffsetX_Label.Size = New System.Drawing.Size(12, 12)
		Me.EndHeadLocateOffsetX_Label.TabIndex = 22
		Me.EndHeadLocateOffsetX_Label.Text = "X"
		'
		'EndHeadLocateOffsetXUnit_Label
		'
		Me.EndHeadLocateOffsetXUnit_Label.AutoSize = True
		Me.EndHeadLocateOffsetXUnit_Label.BackColor = System.Drawing.SystemColors.Control
		Me.EndHeadLocateOffsetXUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.EndHeadLocateOffsetXUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.EndHeadLocateOffsetXUnit_Label.Location = New System.Drawing.Point(98, 22)
		Me.EndHeadLocateOffsetXUnit_Label.Name = "EndHeadLocateOffsetXUnit_Label"
		Me.EndHeadLocateOffsetXUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.EndHeadLocateOffsetXUnit_Label.Size = New System.Drawing.Size(23, 12)
		Me.EndHeadLocateOffsetXUnit_Label.TabIndex = 21
		Me.EndHeadLocateOffsetXUnit_Label.Text = "mm"
		'
		'EndHeadLocate_Label
		'
		Me.EndHeadLocate_Label.AutoSize = True
		Me.EndHeadLocate_Label.BackColor = System.Drawing.SystemColors.Control
		Me.EndHeadLocate_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.EndHeadLocate_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.EndHeadLocate_Label.Location = New System.Drawing.Point(17, 27)
		Me.EndHeadLocate_Label.Name = "EndHeadLocate_Label"
		Me.EndHeadLocate_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.EndHeadLocate_Label.Size = New System.Drawing.Size(79, 12)
		Me.EndHeadLocate_Label.TabIndex = 16
		Me.EndHeadLocate_Label.Text = "ヘッド退避位置"
		'
		'EndHeadLocate_ComboBox
		'
		Me.EndHeadLocate_ComboBox.FormattingEnabled = True
		Me.EndHeadLocate_ComboBox.Location = New System.Drawing.Point(16, 47)
		Me.EndHeadLocate_ComboBox.Name = "EndHeadLocate_ComboBox"
		Me.EndHeadLocate_ComboBox.Size = New System.Drawing.Size(121, 20)
		Me.EndHeadLocate_ComboBox.TabIndex = 13
		'
		'EndHeadLocate_Check
		'
		Me.EndHeadLocate_Check.AutoSize = True
		Me.EndHeadLocate_Check.BackColor = System.Drawing.SystemColors.Control
		Me.EndHeadLocate_Check.Cursor = System.Windows.Forms.Cursors.Default
		Me.EndHeadLocate_Check.ForeColor = System.Drawing.SystemColors.ControlText
		Me.EndHeadLocate_Check.Location = New System.Drawing.Point(8, 0)
		Me.EndHeadLocate_Check.Name = "EndHeadLocate_Check"
		Me.EndHeadLocate_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.EndHeadLocate_Check.Size = New System.Drawing.Size(120, 16)
		Me.EndHeadLocate_Check.TabIndex = 12
		Me.EndHeadLocate_Check.Text = "出力後のヘッド退避"
		Me.EndHeadLocate_Check.UseVisualStyleBackColor = False
		'
		'AllPenOutput_Frame
		'
		Me.AllPenOutput_Frame.BackColor = System.Drawing.SystemColors.Control
		Me.AllPenOutput_Frame.Controls.Add(Me.AllPenOutputPress_Text)
		Me.AllPenOutput_Frame.Controls.Add(Me.AllPenOutputPress_Label)
		Me.AllPenOutput_Frame.Controls.Add(Me.AllPenOutputPressUnit_Label)
		Me.AllPenOutput_Frame.Controls.Add(Me.AllPenOutputSpeed_Text)
		Me.AllPenOutput_Frame.Controls.Add(Me.AllPenOutputSpeed_Label)
		Me.AllPenOutput_Frame.Controls.Add(Me.AllPenOutputSpeedUnit_Label)
		Me.AllPenOutput_Frame.Controls.Add(Me.AllPenOutput_Check)
		Me.AllPenOutput_Frame.ForeColor = System.Drawing.SystemColors.ControlText
		Me.AllPenOutput_Frame.Location = New System.Drawing.Point(414, 204)
		Me.AllPenOutput_Frame.Name = "AllPenOutput_Frame"
		Me.AllPenOutput_Frame.Padding = New System.Windows.Forms.Padding(0)
		Me.AllPenOutput_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.AllPenOutput_Frame.Size = New System.Drawing.Size(313, 70)
		Me.AllPenOutput_Frame.TabIndex = 13
		Me.AllPenOutput_Frame.TabStop = False
		'
		'AllPenOutputPress_Text
		'
		Me.AllPenOutputPress_Text.BackColor = System.Drawing.SystemColors.Window
		Me.AllPenOutputPress_Text.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.AllPenOutputPress_Text.ForeColor = System.Drawing.SystemColors.WindowText
		Me.AllPenOutputPress_Text.Location = New System.Drawing.Point(128, 47)
		Me.AllPenOutputPress_Text.MaxLength = 0
		Me.AllPenOutputPress_Text.Multiline = True
		Me.AllPenOutputPress_Text.Name = "AllPenOutputPress_Text"
		Me.AllPenOutputPress_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.AllPenOutputPress_Text.Size = New System.Drawing.Size(57, 20)
		Me.AllPenOutputPress_Text.TabIndex = 16
		Me.AllPenOutputPress_Text.Text = "0"
		Me.AllPenOutputPress_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'AllPenOutputPress_Label
		'
		Me.AllPenOutputPress_Label.AutoSize = True
		Me.AllPenOutputPress_Label.BackColor = System.Drawing.SystemColors.Control
		Me.AllPenOutputPress_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.AllPenOutputPress_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.AllPenOutputPress_Label.Location = New System.Drawing.Point(6, 50)
		Me.AllPenOutputPress_Label.Name = "AllPenOutputPress_Label"
		Me.AllPenOutputPress_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.AllPenOutputPress_Label.Size = New System.Drawing.Size(29, 12)
		Me.AllPenOutputPress_Label.TabIndex = 18
		Me.AllPenOutputPress_Label.Text = "圧力"
		'
		'AllPenOutputPressUnit_Label
		'
		Me.AllPenOutputPressUnit_Label.AutoSize = True
		Me.AllPenOutputPressUnit_Label.BackColor = System.Drawing.SystemColors.Control
		Me.AllPenOutputPressUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.AllPenOutputPressUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.AllPenOutputPressUnit_Label.Location = New System.Drawing.Point(191, 50)
		Me.AllPenOutputPressUnit_Label.Name = "AllPenOutputPressUnit_Label"
		Me.AllPenOutputPressUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.AllPenOutputPressUnit_Label.Size = New System.Drawing.Size(11, 12)
		Me.AllPenOutputPressUnit_Label.TabIndex = 17
		Me.AllPenOutputPressUnit_Label.Text = "g"
		'
		'AllPenOutputSpeed_Text
		'
		Me.AllPenOutputSpeed_Text.BackColor = System.Drawing.SystemColors.Window
		Me.AllPenOutputSpeed_Text.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.AllPenOutputSpeed_Text.ForeColor = System.Drawing.SystemColors.WindowText
		Me.AllPenOutputSpeed_Text.Location = New System.Drawing.Point(128, 23)
		Me.AllPenOutputSpeed_Text.MaxLength = 0
		Me.AllPenOutputSpeed_Text.Multiline = True
		Me.AllPenOutputSpeed_Text.Name = "AllPenOutputSpeed_Text"
		Me.AllPenOutputSpeed_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.AllPenOutputSpeed_Text.Size = New System.Drawing.Size(57, 20)
		Me.AllPenOutputSpeed_Text.TabIndex = 13
		Me.AllPenOutputSpeed_Text.Text = "0"
		Me.AllPenOutputSpeed_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'AllPenOutputSpeed_Label
		'
		Me.AllPenOutputSpeed_Label.AutoSize = True
		Me.AllPenOutputSpeed_Label.BackColor = System.Drawing.SystemColors.Control
		Me.AllPenOutputSpeed_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.AllPenOutputSpeed_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.AllPenOutputSpeed_Label.Location = New System.Drawing.Point(6, 26)
		Me.AllPenOutputSpeed_Label.Name = "AllPenOutputSpeed_Label"
		Me.AllPenOutputSpeed_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.AllPenOutputSpeed_Label.Size = New System.Drawing.Size(42, 12)
		Me.AllPenOutputSpeed_Label.TabIndex = 15
		Me.AllPenOutputSpeed_Label.Text = "スピード"
		'
		'AllPenOutputSpeedUnit_Label
		'
		Me.AllPenOutputSpeedUnit_Label.AutoSize = True
		Me.AllPenOutputSpeedUnit_Label.BackColor = System.Drawing.SystemColors.Control
		Me.AllPenOutputSpeedUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.AllPenOutputSpeedUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.AllPenOutputSpeedUnit_Label.Location = New System.Drawing.Point(191, 26)
		Me.AllPenOutputSpeedUnit_Label.Name = "AllPenOutputSpeedUnit_Label"
		Me.AllPenOutputSpeedUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.AllPenOutputSpeedUnit_Label.Size = New System.Drawing.Size(35, 12)
		Me.AllPenOutputSpeedUnit_Label.TabIndex = 14
		Me.AllPenOutputSpeedUnit_Label.Text = "mm/s"
		'
		'AllPenOutput_Check
		'
		Me.AllPenOutput_Check.AutoSize = True
		Me.AllPenOutput_Check.BackColor = System.Drawing.SystemColors.Control
		Me.AllPenOutput_Check.Cursor = System.Windows.Forms.Cursors.Default
		Me.AllPenOutput_Check.ForeColor = System.Drawing.SystemColors.ControlText
		Me.AllPenOutput_Check.Location = New System.Drawing.Point(8, 0)
		Me.AllPenOutput_Check.Name = "AllPenOutput_Check"
		Me.AllPenOutput_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.AllPenOutput_Check.Size = New System.Drawing.Size(79, 16)
		Me.AllPenOutput_Check.TabIndex = 12
		Me.AllPenOutput_Check.Text = "全ペン出力"
		Me.AllPenOutput_Check.UseVisualStyleBackColor = False
		'
		'BlowerSetting_Frame
		'
		Me.BlowerSetting_Frame.BackColor = System.Drawing.SystemColors.Control
		Me.BlowerSetting_Frame.Controls.Add(Me.EndBlowerOFF_Check)
		Me.BlowerSetting_Frame.Controls.Add(Me.StartBlowerON_Check)
		Me.BlowerSetting_Frame.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BlowerSetting_Frame.Location = New System.Drawing.Point(8, 131)
		Me.BlowerSetting_Frame.Name = "BlowerSetting_Frame"
		Me.BlowerSetting_Frame.Padding = New System.Windows.Forms.Padding(0)
		Me.BlowerSetting_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BlowerSetting_Frame.Size = New System.Drawing.Size(390, 67)
		Me.BlowerSetting_Frame.TabIndex = 14
		Me.BlowerSetting_Frame.TabStop = False
		Me.BlowerSetting_Frame.Text = "バキューム設定"
		'
		'EndBlowerOFF_Check
		'
		Me.EndBlowerOFF_Check.BackColor = System.Drawing.SystemColors.Control
		Me.EndBlowerOFF_Check.Cursor = System.Windows.Forms.Cursors.Default
		Me.EndBlowerOFF_Check.ForeColor = System.Drawing.SystemColors.ControlText
		Me.EndBlowerOFF_Check.Location = New System.Drawing.Point(8, 41)
		Me.EndBlowerOFF_Check.Name = "EndBlowerOFF_Check"
		Me.EndBlowerOFF_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.EndBlowerOFF_Check.Size = New System.Drawing.Size(225, 18)
		Me.EndBlowerOFF_Check.TabIndex = 13
		Me.EndBlowerOFF_Check.Text = "出力後バキューム自動OFF"
		Me.EndBlowerOFF_Check.UseVisualStyleBackColor = False
		'
		'StartBlowerON_Check
		'
		Me.StartBlowerON_Check.BackColor = System.Drawing.SystemColors.Control
		Me.StartBlowerON_Check.Cursor = System.Windows.Forms.Cursors.Default
		Me.StartBlowerON_Check.ForeColor = System.Drawing.SystemColors.ControlText
		Me.StartBlowerON_Check.Location = New System.Drawing.Point(8, 20)
		Me.StartBlowerON_Check.Name = "StartBlowerON_Check"
		Me.StartBlowerON_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartBlowerON_Check.Size = New System.Drawing.Size(225, 18)
		Me.StartBlowerON_Check.TabIndex = 12
		Me.StartBlowerON_Check.Text = "出力前バキューム自動ON"
		Me.StartBlowerON_Check.UseVisualStyleBackColor = False
		'
		'CutPreview_Button
		'
		Me.CutPreview_Button.BackColor = System.Drawing.SystemColors.Control
		Me.CutPreview_Button.Cursor = System.Windows.Forms.Cursors.Default
		Me.CutPreview_Button.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CutPreview_Button.Location = New System.Drawing.Point(752, 96)
		Me.CutPreview_Button.Name = "CutPreview_Button"
		Me.CutPreview_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CutPreview_Button.Size = New System.Drawing.Size(104, 33)
		Me.CutPreview_Button.TabIndex = 15
		Me.CutPreview_Button.Text = "カットプレビュー"
		Me.CutPreview_Button.UseVisualStyleBackColor = False
		'
		'ReverseCut_Frame
		'
		Me.ReverseCut_Frame.BackColor = System.Drawing.SystemColors.Control
		Me.ReverseCut_Frame.Controls.Add(Me.ReverseCut_Check)
		Me.ReverseCut_Frame.Controls.Add(Me.ReverseCutDirectionX_Option)
		Me.ReverseCut_Frame.Controls.Add(Me.ReverseCut_Label)
		Me.ReverseCut_Frame.Controls.Add(Me.ReverseCutDirectionY_Option)
		Me.ReverseCut_Frame.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ReverseCut_Frame.Location = New System.Drawing.Point(8, 408)
		Me.ReverseCut_Frame.Name = "ReverseCut_Frame"
		Me.ReverseCut_Frame.Padding = New System.Windows.Forms.Padding(0)
		Me.ReverseCut_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ReverseCut_Frame.Size = New System.Drawing.Size(190, 64)
		Me.ReverseCut_Frame.TabIndex = 19
		Me.ReverseCut_Frame.TabStop = False
		Me.ReverseCut_Frame.Text = " "
		'
		'ReverseCut_Label
		'
		Me.ReverseCut_Label.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.ReverseCut_Label.BackColor = System.Drawing.SystemColors.Control
		Me.ReverseCut_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.ReverseCut_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ReverseCut_Label.Location = New System.Drawing.Point(18, 19)
		Me.ReverseCut_Label.Name = "ReverseCut_Label"
		Me.ReverseCut_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ReverseCut_Label.Size = New System.Drawing.Size(64, 36)
		Me.ReverseCut_Label.TabIndex = 15
		Me.ReverseCut_Label.Text = "反転方向"
		Me.ReverseCut_Label.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'EdgeDetection_Frame
		'
		Me.EdgeDetection_Frame.BackColor = System.Drawing.SystemColors.Control
		Me.EdgeDetection_Frame.Controls.Add(Me.EdgeDetection_Corner_ComboBox)
		Me.EdgeDetection_Frame.Controls.Add(Me.EdgeDetection_Way4_Option)
		Me.EdgeDetection_Frame.Controls.Add(Me.EdgeDetection_Way3_Option)
		Me.EdgeDetection_Frame.Controls.Add(Me.EdgeDetection_Way2_Option)
		Me.EdgeDetection_Frame.Controls.Add(Me.EdgeDetection_Way1_Option)
		Me.EdgeDetection_Frame.Controls.Add(Me.EdgeDetection_Way_Label)
		Me.EdgeDetection_Frame.Controls.Add(Me.EdgeDetection_Corner_Label)
		Me.EdgeDetection_Frame.Controls.Add(Me.EdgeDetection_Check)
		Me.EdgeDetection_Frame.ForeColor = System.Drawing.SystemColors.ControlText
		Me.EdgeDetection_Frame.Location = New System.Drawing.Point(414, 280)
		Me.EdgeDetection_Frame.Name = "EdgeDetection_Frame"
		Me.EdgeDetection_Frame.Padding = New System.Windows.Forms.Padding(0)
		Me.EdgeDetection_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.EdgeDetection_Frame.Size = New System.Drawing.Size(313, 96)
		Me.EdgeDetection_Frame.TabIndex = 20
		Me.EdgeDetection_Frame.TabStop = False
		'
		'EdgeDetection_Corner_ComboBox
		'
		Me.EdgeDetection_Corner_ComboBox.FormattingEnabled = True
		Me.EdgeDetection_Corner_ComboBox.Location = New System.Drawing.Point(128, 23)
		Me.EdgeDetection_Corner_ComboBox.Name = "EdgeDetection_Corner_ComboBox"
		Me.EdgeDetection_Corner_ComboBox.Size = New System.Drawing.Size(121, 20)
		Me.EdgeDetection_Corner_ComboBox.TabIndex = 21
		'
		'EdgeDetection_Way4_Option
		'
		Me.EdgeDetection_Way4_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.EdgeDetection_Way4_Option.BackColor = System.Drawing.SystemColors.Control
		Me.EdgeDetection_Way4_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.EdgeDetection_Way4_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.EdgeDetection_Way4_Option.Image = CType(resources.GetObject("EdgeDetection_Way4_Option.Image"), System.Drawing.Image)
		Me.EdgeDetection_Way4_Option.Location = New System.Drawing.Point(261, 49)
		Me.EdgeDetection_Way4_Option.Name = "EdgeDetection_Way4_Option"
		Me.EdgeDetection_Way4_Option.Size = New System.Drawing.Size(40, 40)
		Me.EdgeDetection_Way4_Option.TabIndex = 20
		Me.EdgeDetection_Way4_Option.TabStop = True
		Me.EdgeDetection_Way4_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.EdgeDetection_Way4_Option.UseVisualStyleBackColor = False
		'
		'EdgeDetection_Way3_Option
		'
		Me.EdgeDetection_Way3_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.EdgeDetection_Way3_Option.BackColor = System.Drawing.SystemColors.Control
		Me.EdgeDetection_Way3_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.EdgeDetection_Way3_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.EdgeDetection_Way3_Option.Image = CType(resources.GetObject("EdgeDetection_Way3_Option.Image"), System.Drawing.Image)
		Me.EdgeDetection_Way3_Option.Location = New System.Drawing.Point(216, 49)
		Me.EdgeDetection_Way3_Option.Name = "EdgeDetection_Way3_Option"
		Me.EdgeDetection_Way3_Option.Size = New System.Drawing.Size(40, 40)
		Me.EdgeDetection_Way3_Option.TabIndex = 19
		Me.EdgeDetection_Way3_Option.TabStop = True
		Me.EdgeDetection_Way3_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.EdgeDetection_Way3_Option.UseVisualStyleBackColor = False
		'
		'EdgeDetection_Way2_Option
		'
		Me.EdgeDetection_Way2_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.EdgeDetection_Way2_Option.BackColor = System.Drawing.SystemColors.Control
		Me.EdgeDetection_Way2_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.EdgeDetection_Way2_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.EdgeDetection_Way2_Option.Image = CType(resources.GetObject("EdgeDetection_Way2_Option.Image"), System.Drawing.Image)
		Me.EdgeDetection_Way2_Option.Location = New System.Drawing.Point(172, 49)
		Me.EdgeDetection_Way2_Option.Name = "EdgeDetection_Way2_Option"
		Me.EdgeDetection_Way2_Option.Size = New System.Drawing.Size(40, 40)
		Me.EdgeDetection_Way2_Option.TabIndex = 18
		Me.EdgeDetection_Way2_Option.TabStop = True
		Me.EdgeDetection_Way2_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.EdgeDetection_Way2_Option.UseVisualStyleBackColor = False
		'
		'EdgeDetection_Way1_Option
		'
		Me.EdgeDetection_Way1_Option.Appearance = System.Windows.Forms.Appearance.Button
		Me.EdgeDetection_Way1_Option.BackColor = System.Drawing.SystemColors.Control
		Me.EdgeDetection_Way1_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.EdgeDetection_Way1_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.EdgeDetection_Way1_Option.Image = CType(resources.GetObject("EdgeDetection_Way1_Option.Image"), System.Drawing.Image)
		Me.EdgeDetection_Way1_Option.Location = New System.Drawing.Point(128, 49)
		Me.EdgeDetection_Way1_Option.Name = "EdgeDetection_Way1_Option"
		Me.EdgeDetection_Way1_Option.Size = New System.Drawing.Size(40, 40)
		Me.EdgeDetection_Way1_Option.TabIndex = 17
		Me.EdgeDetection_Way1_Option.TabStop = True
		Me.EdgeDetection_Way1_Option.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.EdgeDetection_Way1_Option.UseVisualStyleBackColor = False
		'
		'EdgeDetection_Way_Label
		'
		Me.EdgeDetection_Way_Label.AutoSize = True
		Me.EdgeDetection_Way_Label.BackColor = System.Drawing.SystemColors.Control
		Me.EdgeDetection_Way_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.EdgeDetection_Way_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.EdgeDetection_Way_Label.Location = New System.Drawing.Point(6, 51)
		Me.EdgeDetection_Way_Label.Name = "EdgeDetection_Way_Label"
		Me.EdgeDetection_Way_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.EdgeDetection_Way_Label.Size = New System.Drawing.Size(53, 12)
		Me.EdgeDetection_Way_Label.TabIndex = 16
		Me.EdgeDetection_Way_Label.Text = "検出方法"
		'
		'EdgeDetection_Corner_Label
		'
		Me.EdgeDetection_Corner_Label.AutoSize = True
		Me.EdgeDetection_Corner_Label.BackColor = System.Drawing.SystemColors.Control
		Me.EdgeDetection_Corner_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.EdgeDetection_Corner_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.EdgeDetection_Corner_Label.Location = New System.Drawing.Point(6, 26)
		Me.EdgeDetection_Corner_Label.Name = "EdgeDetection_Corner_Label"
		Me.EdgeDetection_Corner_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.EdgeDetection_Corner_Label.Size = New System.Drawing.Size(67, 12)
		Me.EdgeDetection_Corner_Label.TabIndex = 15
		Me.EdgeDetection_Corner_Label.Text = "検出コーナー"
		'
		'EdgeDetection_Check
		'
		Me.EdgeDetection_Check.AutoSize = True
		Me.EdgeDetection_Check.BackColor = System.Drawing.SystemColors.Control
		Me.EdgeDetection_Check.Cursor = System.Windows.Forms.Cursors.Default
		Me.EdgeDetection_Check.ForeColor = System.Drawing.SystemColors.ControlText
		Me.EdgeDetection_Check.Location = New System.Drawing.Point(8, 0)
		Me.EdgeDetection_Check.Name = "EdgeDetection_Check"
		Me.EdgeDetection_Check.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.EdgeDetection_Check.Size = New System.Drawing.Size(93, 16)
		Me.EdgeDetection_Check.TabIndex = 14
		Me.EdgeDetection_Check.Text = "エッジ検出する"
		Me.EdgeDetection_Check.UseVisualStyleBackColor = False
		'
		'MachineState_Label
		'
		Me.MachineState_Label.AutoSize = True
		Me.MachineState_Label.BackColor = System.Drawing.SystemColors.Control
		Me.MachineState_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.MachineState_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.MachineState_Label.Location = New System.Drawing.Point(6, 12)
		Me.MachineState_Label.Name = "MachineState_Label"
		Me.MachineState_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.MachineState_Label.Size = New System.Drawing.Size(63, 12)
		Me.MachineState_Label.TabIndex = 21
		Me.MachineState_Label.Text = "マシン状態："
		'
		'Toggle_1
		'
		Me.Toggle_1.Appearance = System.Windows.Forms.Appearance.Button
		Me.Toggle_1.BackColor = System.Drawing.SystemColors.Control
		Me.Toggle_1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Toggle_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Toggle_1.Image = CType(resources.GetObject("Toggle_1.Image"), System.Drawing.Image)
		Me.Toggle_1.Location = New System.Drawing.Point(210, 19)
		Me.Toggle_1.Name = "Toggle_1"
		Me.Toggle_1.Size = New System.Drawing.Size(86, 63)
		Me.Toggle_1.TabIndex = 23
		Me.Toggle_1.TabStop = True
		Me.Toggle_1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.Toggle_1.UseVisualStyleBackColor = False
		'
		'Toggle_2
		'
		Me.Toggle_2.Appearance = System.Windows.Forms.Appearance.Button
		Me.Toggle_2.BackColor = System.Drawing.SystemColors.Control
		Me.Toggle_2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Toggle_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Toggle_2.Image = CType(resources.GetObject("Toggle_2.Image"), System.Drawing.Image)
		Me.Toggle_2.Location = New System.Drawing.Point(212, 21)
		Me.Toggle_2.Name = "Toggle_2"
		Me.Toggle_2.Size = New System.Drawing.Size(84, 62)
		Me.Toggle_2.TabIndex = 24
		Me.Toggle_2.TabStop = True
		Me.Toggle_2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.Toggle_2.UseVisualStyleBackColor = False
		'
		'Toggle_OFF
		'
		Me.Toggle_OFF.Appearance = System.Windows.Forms.Appearance.Button
		Me.Toggle_OFF.BackColor = System.Drawing.SystemColors.Control
		Me.Toggle_OFF.Cursor = System.Windows.Forms.Cursors.Default
		Me.Toggle_OFF.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Toggle_OFF.Image = CType(resources.GetObject("Toggle_OFF.Image"), System.Drawing.Image)
		Me.Toggle_OFF.Location = New System.Drawing.Point(210, 18)
		Me.Toggle_OFF.Name = "Toggle_OFF"
		Me.Toggle_OFF.Size = New System.Drawing.Size(85, 66)
		Me.Toggle_OFF.TabIndex = 25
		Me.Toggle_OFF.TabStop = True
		Me.Toggle_OFF.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.Toggle_OFF.UseVisualStyleBackColor = False
		'
		'TraceOutput_Button
		'
		Me.TraceOutput_Button.BackColor = System.Drawing.SystemColors.Control
		Me.TraceOutput_Button.Cursor = System.Windows.Forms.Cursors.Default
		Me.TraceOutput_Button.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TraceOutput_Button.Location = New System.Drawing.Point(752, 135)
		Me.TraceOutput_Button.Name = "TraceOutput_Button"
		Me.TraceOutput_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TraceOutput_Button.Size = New System.Drawing.Size(104, 33)
		Me.TraceOutput_Button.TabIndex = 26
		Me.TraceOutput_Button.Text = "トレース出力"
		Me.TraceOutput_Button.UseVisualStyleBackColor = False
		'
		'CautionButton_PictureBox
		'
		Me.CautionButton_PictureBox.BackColor = System.Drawing.SystemColors.Control
		Me.CautionButton_PictureBox.BackgroundImage = CType(resources.GetObject("CautionButton_PictureBox.BackgroundImage"), System.Drawing.Image)
		Me.CautionButton_PictureBox.Location = New System.Drawing.Point(733, 113)
		Me.CautionButton_PictureBox.Name = "CautionButton_PictureBox"
		Me.CautionButton_PictureBox.Size = New System.Drawing.Size(16, 16)
		Me.CautionButton_PictureBox.TabIndex = 31
		Me.CautionButton_PictureBox.TabStop = False
		'
		'MachineState_GroupBox
		'
		Me.MachineState_GroupBox.Controls.Add(Me.MachineState_Label)
		Me.MachineState_GroupBox.Controls.Add(Me.Toggle_OFF)
		Me.MachineState_GroupBox.Controls.Add(Me.Toggle_1)
		Me.MachineState_GroupBox.Controls.Add(Me.Toggle_2)
		Me.MachineState_GroupBox.Location = New System.Drawing.Point(414, 376)
		Me.MachineState_GroupBox.Name = "MachineState_GroupBox"
		Me.MachineState_GroupBox.Size = New System.Drawing.Size(313, 96)
		Me.MachineState_GroupBox.TabIndex = 32
		Me.MachineState_GroupBox.TabStop = False
		'
		'OutputOption_GroupBox
		'
		Me.OutputOption_GroupBox.Controls.Add(Me.TraceOutputSpeed_Text)
		Me.OutputOption_GroupBox.Controls.Add(Me.TraceOutputSpeedUnit_Label)
		Me.OutputOption_GroupBox.Controls.Add(Me.TraceOutputSpeed_Label)
		Me.OutputOption_GroupBox.Controls.Add(Me.OutputFile_Check)
		Me.OutputOption_GroupBox.Controls.Add(Me.DivideCut_Check)
		Me.OutputOption_GroupBox.Location = New System.Drawing.Point(412, 12)
		Me.OutputOption_GroupBox.Name = "OutputOption_GroupBox"
		Me.OutputOption_GroupBox.Size = New System.Drawing.Size(315, 70)
		Me.OutputOption_GroupBox.TabIndex = 33
		Me.OutputOption_GroupBox.TabStop = False
		Me.OutputOption_GroupBox.Text = "出力オプション"
		'
		'FluteDirection_Flame
		'
		Me.FluteDirection_Flame.Controls.Add(Me.FluteDirectionOutPut_Label)
		Me.FluteDirection_Flame.Controls.Add(Me.FluteDirectionV_button)
		Me.FluteDirection_Flame.Controls.Add(Me.FluteDirectionH_button)
		Me.FluteDirection_Flame.Controls.Add(Me.FluteDirectionOutPut_Check)
		Me.FluteDirection_Flame.Location = New System.Drawing.Point(211, 408)
		Me.FluteDirection_Flame.Name = "FluteDirection_Flame"
		Me.FluteDirection_Flame.Size = New System.Drawing.Size(190, 64)
		Me.FluteDirection_Flame.TabIndex = 34
		Me.FluteDirection_Flame.TabStop = False
		'
		'FluteDirectionOutPut_Label
		'
		Me.FluteDirectionOutPut_Label.AutoSize = True
		Me.FluteDirectionOutPut_Label.Location = New System.Drawing.Point(15, 19)
		Me.FluteDirectionOutPut_Label.Name = "FluteDirectionOutPut_Label"
		Me.FluteDirectionOutPut_Label.Size = New System.Drawing.Size(70, 12)
		Me.FluteDirectionOutPut_Label.TabIndex = 3
		Me.FluteDirectionOutPut_Label.Text = "メディアの向き"
		'
		'FluteDirectionV_button
		'
		Me.FluteDirectionV_button.Appearance = System.Windows.Forms.Appearance.Button
		Me.FluteDirectionV_button.AutoSize = True
		Me.FluteDirectionV_button.Image = My.Resources.Resources.FluteDirectionV_RD
		Me.FluteDirectionV_button.Location = New System.Drawing.Point(132, 15)
		Me.FluteDirectionV_button.Name = "FluteDirectionV_button"
		Me.FluteDirectionV_button.Size = New System.Drawing.Size(38, 38)
		Me.FluteDirectionV_button.TabIndex = 2
		Me.FluteDirectionV_button.TabStop = True
		Me.FluteDirectionV_button.UseVisualStyleBackColor = True
		'
		'FluteDirectionOutPut_Check
		'
		Me.FluteDirectionOutPut_Check.AutoSize = True
		Me.FluteDirectionOutPut_Check.Location = New System.Drawing.Point(6, 0)
		Me.FluteDirectionOutPut_Check.Name = "FluteDirectionOutPut_Check"
		Me.FluteDirectionOutPut_Check.Size = New System.Drawing.Size(84, 16)
		Me.FluteDirectionOutPut_Check.TabIndex = 0
		Me.FluteDirectionOutPut_Check.Text = "フルート方向"
		Me.FluteDirectionOutPut_Check.UseVisualStyleBackColor = True
		'
		'TraceOutputSpeed_Label
		'
		Me.TraceOutputSpeed_Label.AutoSize = True
		Me.TraceOutputSpeed_Label.BackColor = System.Drawing.SystemColors.Control
		Me.TraceOutputSpeed_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.TraceOutputSpeed_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TraceOutputSpeed_Label.Location = New System.Drawing.Point(184, 20)
		Me.TraceOutputSpeed_Label.Name = "TraceOutputSpeed_Label"
		Me.TraceOutputSpeed_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TraceOutputSpeed_Label.Size = New System.Drawing.Size(102, 12)
		Me.TraceOutputSpeed_Label.TabIndex = 24
		Me.TraceOutputSpeed_Label.Text = "トレース出力スピード"
		'
		'TraceOutputSpeed_Text
		'
		Me.TraceOutputSpeed_Text.BackColor = System.Drawing.SystemColors.Window
		Me.TraceOutputSpeed_Text.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TraceOutputSpeed_Text.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TraceOutputSpeed_Text.Location = New System.Drawing.Point(196, 41)
		Me.TraceOutputSpeed_Text.MaxLength = 0
		Me.TraceOutputSpeed_Text.Multiline = True
		Me.TraceOutputSpeed_Text.Name = "TraceOutputSpeed_Text"
		Me.TraceOutputSpeed_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TraceOutputSpeed_Text.Size = New System.Drawing.Size(57, 20)
		Me.TraceOutputSpeed_Text.TabIndex = 19
		Me.TraceOutputSpeed_Text.Text = "0"
		Me.TraceOutputSpeed_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'TraceOutputSpeedUnit_Label
		'
		Me.TraceOutputSpeedUnit_Label.AutoSize = True
		Me.TraceOutputSpeedUnit_Label.BackColor = System.Drawing.SystemColors.Control
		Me.TraceOutputSpeedUnit_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.TraceOutputSpeedUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TraceOutputSpeedUnit_Label.Location = New System.Drawing.Point(259, 44)
		Me.TraceOutputSpeedUnit_Label.Name = "TraceOutputSpeedUnit_Label"
		Me.TraceOutputSpeedUnit_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TraceOutputSpeedUnit_Label.Size = New System.Drawing.Size(35, 12)
		Me.TraceOutputSpeedUnit_Label.TabIndex = 20
		Me.TraceOutputSpeedUnit_Label.Text = "mm/s"
		'
		'PlotFrm
		'
		Me.AcceptButton = Me.Output_Button
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.Cancel_Button
		Me.ClientSize = New System.Drawing.Size(879, 541)
		Me.ControlBox = False
		Me.Controls.Add(Me.FluteDirection_Flame)
		Me.Controls.Add(Me.OutputOption_GroupBox)
		Me.Controls.Add(Me.MachineState_GroupBox)
		Me.Controls.Add(Me.CautionButton_PictureBox)
		Me.Controls.Add(Me.TraceOutput_Button)
		Me.Controls.Add(Me.EdgeDetection_Frame)
		Me.Controls.Add(Me.ReverseCut_Frame)
		Me.Controls.Add(Me.CutPreview_Button)
		Me.Controls.Add(Me.BlowerSetting_Frame)
		Me.Controls.Add(Me.AllPenOutput_Frame)
		Me.Controls.Add(Me.EndHeadLocate_Frame)
		Me.Controls.Add(Me.CommunicationSetting_Button)
		Me.Controls.Add(Me.TomboSetting_Frame)
		Me.Controls.Add(Me.OffsetSetting_Frame)
		Me.Controls.Add(Me.Cancel_Button)
		Me.Controls.Add(Me.Output_Button)
		Me.Controls.Add(Me.CutArea_Button)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(198, 191)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "PlotFrm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "プロッタ出力"
		Me.TomboSetting_Frame.ResumeLayout(False)
		CType(Me.TomboCopyOffsetY_UpDown, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.TomboCopyOffsetX_UpDown, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.TomboCopyOffsetY_Image, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.TomboCopyOffsetX_Image, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.TomboCopyCountY_UpDown, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.TomboCopyCountX_UpDown, System.ComponentModel.ISupportInitialize).EndInit()
		Me.TomboSearchPosAfter_Frame.ResumeLayout(False)
		Me.TomboSearchPosFirst_Frame.ResumeLayout(False)
		Me.TomboCopyType_Frame.ResumeLayout(False)
		CType(Me.TomboCopyCountY_Image, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.TomboCopyCountX_Image, System.ComponentModel.ISupportInitialize).EndInit()
		Me.OffsetSetting_Frame.ResumeLayout(False)
		Me.OffsetSetting_Frame.PerformLayout()
		Me.OffsetSetting_Panel.ResumeLayout(False)
		CType(Me.Option5, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Option6, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Option7, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Option8, System.ComponentModel.ISupportInitialize).EndInit()
		Me.EndHeadLocate_Frame.ResumeLayout(False)
		Me.EndHeadLocate_Frame.PerformLayout()
		Me.EndHeadLocateOffset_Frame.ResumeLayout(False)
		Me.EndHeadLocateOffset_Frame.PerformLayout()
		Me.AllPenOutput_Frame.ResumeLayout(False)
		Me.AllPenOutput_Frame.PerformLayout()
		Me.BlowerSetting_Frame.ResumeLayout(False)
		Me.ReverseCut_Frame.ResumeLayout(False)
		Me.ReverseCut_Frame.PerformLayout()
		Me.EdgeDetection_Frame.ResumeLayout(False)
		Me.EdgeDetection_Frame.PerformLayout()
		CType(Me.CautionButton_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
		Me.MachineState_GroupBox.ResumeLayout(False)
		Me.MachineState_GroupBox.PerformLayout()
		Me.OutputOption_GroupBox.ResumeLayout(False)
		Me.OutputOption_GroupBox.PerformLayout()
		Me.FluteDirection_Flame.ResumeLayout(False)
		Me.FluteDirection_Flame.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CutPreviewDialog
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CutPreviewDialog))
        Me.Preview_PictureBox = New System.Windows.Forms.PictureBox()
        Me.CutPreview_Timer = New System.Windows.Forms.Timer(Me.components)
        Me.PlaySpeed_UpDown = New System.Windows.Forms.NumericUpDown()
        Me.CutPreview_TrackBar = New System.Windows.Forms.TrackBar()
        Me.DialogClose_Button = New System.Windows.Forms.Button()
        Me.ViewSetting_GroupBox = New System.Windows.Forms.GroupBox()
        Me.VCutDouble_PictureBox = New System.Windows.Forms.PictureBox()
        Me.VCutSingleR_PictureBox = New System.Windows.Forms.PictureBox()
        Me.VCutSingleL_PictureBox = New System.Windows.Forms.PictureBox()
        Me.VCutDouble_Label = New System.Windows.Forms.Label()
        Me.VCutSingleR_Label = New System.Windows.Forms.Label()
        Me.VCutSingleL_Label = New System.Windows.Forms.Label()
        Me.VCutLine_CheckBox = New System.Windows.Forms.CheckBox()
        Me.VCutLine_PictureBox = New System.Windows.Forms.PictureBox()
        Me.OriginalLine_PictureBox = New System.Windows.Forms.PictureBox()
        Me.ToolPos_PictureBox = New System.Windows.Forms.PictureBox()
        Me.CutOrder_PictureBox = New System.Windows.Forms.PictureBox()
        Me.HeadMove_PictureBox = New System.Windows.Forms.PictureBox()
        Me.EndPos_PictureBox = New System.Windows.Forms.PictureBox()
        Me.StartPos_PictureBox = New System.Windows.Forms.PictureBox()
        Me.CutDirectionArrow_PictureBox = New System.Windows.Forms.PictureBox()
        Me.CW_PictureBox = New System.Windows.Forms.PictureBox()
        Me.CCW_PictureBox = New System.Windows.Forms.PictureBox()
        Me.OriginalLine_CheckBox = New System.Windows.Forms.CheckBox()
        Me.ToolPos_CheckBox = New System.Windows.Forms.CheckBox()
        Me.CutOrder_CheckBox = New System.Windows.Forms.CheckBox()
        Me.HeadMove_CheckBox = New System.Windows.Forms.CheckBox()
        Me.EndPos_CheckBox = New System.Windows.Forms.CheckBox()
        Me.StartPos_CheckBox = New System.Windows.Forms.CheckBox()
        Me.CutDirectionArrow_CheckBox = New System.Windows.Forms.CheckBox()
        Me.CW_Label = New System.Windows.Forms.Label()
        Me.CCW_Label = New System.Windows.Forms.Label()
        Me.CutDirection_CheckBox = New System.Windows.Forms.CheckBox()
        Me.Simulation_GroupBox = New System.Windows.Forms.GroupBox()
        Me.Rewind_PictureBox = New System.Windows.Forms.PictureBox()
        Me.Terminate_PictureBox = New System.Windows.Forms.PictureBox()
        Me.PlayButton_PictureBox = New System.Windows.Forms.PictureBox()
        Me.PlaySpeed_Label = New System.Windows.Forms.Label()
        CType(Me.Preview_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PlaySpeed_UpDown, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CutPreview_TrackBar, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ViewSetting_GroupBox.SuspendLayout()
        CType(Me.VCutDouble_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VCutSingleR_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VCutSingleL_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.VCutLine_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OriginalLine_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ToolPos_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CutOrder_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.HeadMove_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.EndPos_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.StartPos_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CutDirectionArrow_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CW_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CCW_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Simulation_GroupBox.SuspendLayout()
        CType(Me.Rewind_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Terminate_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PlayButton_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Preview_PictureBox
        '
        Me.Preview_PictureBox.BackColor = System.Drawing.Color.White
        Me.Preview_PictureBox.Location = New System.Drawing.Point(12, 12)
        Me.Preview_PictureBox.Name = "Preview_PictureBox"
        Me.Preview_PictureBox.Size = New System.Drawing.Size(600, 450)
        Me.Preview_PictureBox.TabIndex = 0
        Me.Preview_PictureBox.TabStop = False
        '
        'PlaySpeed_UpDown
        '
        Me.PlaySpeed_UpDown.Location = New System.Drawing.Point(147, 90)
        Me.PlaySpeed_UpDown.Maximum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.PlaySpeed_UpDown.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.PlaySpeed_UpDown.Name = "PlaySpeed_UpDown"
        Me.PlaySpeed_UpDown.ReadOnly = True
        Me.PlaySpeed_UpDown.Size = New System.Drawing.Size(43, 19)
        Me.PlaySpeed_UpDown.TabIndex = 4
        Me.PlaySpeed_UpDown.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'CutPreview_TrackBar
        '
        Me.CutPreview_TrackBar.Location = New System.Drawing.Point(9, 47)
        Me.CutPreview_TrackBar.Name = "CutPreview_TrackBar"
        Me.CutPreview_TrackBar.Size = New System.Drawing.Size(184, 45)
        Me.CutPreview_TrackBar.TabIndex = 5
        '
        'DialogClose_Button
        '
        Me.DialogClose_Button.Location = New System.Drawing.Point(636, 12)
        Me.DialogClose_Button.Name = "DialogClose_Button"
        Me.DialogClose_Button.Size = New System.Drawing.Size(200, 29)
        Me.DialogClose_Button.TabIndex = 6
        Me.DialogClose_Button.Text = "閉じる"
        Me.DialogClose_Button.UseVisualStyleBackColor = True
        '
        'ViewSetting_GroupBox
        '
        Me.ViewSetting_GroupBox.Controls.Add(Me.VCutDouble_PictureBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.VCutSingleR_PictureBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.VCutSingleL_PictureBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.VCutDouble_Label)
        Me.ViewSetting_GroupBox.Controls.Add(Me.VCutSingleR_Label)
        Me.ViewSetting_GroupBox.Controls.Add(Me.VCutSingleL_Label)
        Me.ViewSetting_GroupBox.Controls.Add(Me.VCutLine_CheckBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.VCutLine_PictureBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.OriginalLine_PictureBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.ToolPos_PictureBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.CutOrder_PictureBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.HeadMove_PictureBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.EndPos_PictureBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.StartPos_PictureBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.CutDirectionArrow_PictureBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.CW_PictureBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.CCW_PictureBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.OriginalLine_CheckBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.ToolPos_CheckBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.CutOrder_CheckBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.HeadMove_CheckBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.EndPos_CheckBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.StartPos_CheckBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.CutDirectionArrow_CheckBox)
        Me.ViewSetting_GroupBox.Controls.Add(Me.CW_Label)
        Me.ViewSetting_GroupBox.Controls.Add(Me.CCW_Label)
        Me.ViewSetting_GroupBox.Controls.Add(Me.CutDirection_CheckBox)
        Me.ViewSetting_GroupBox.Location = New System.Drawing.Point(636, 47)
        Me.ViewSetting_GroupBox.Name = "ViewSetting_GroupBox"
        Me.ViewSetting_GroupBox.Size = New System.Drawing.Size(200, 300)
        Me.ViewSetting_GroupBox.TabIndex = 7
        Me.ViewSetting_GroupBox.TabStop = False
        Me.ViewSetting_GroupBox.Text = "表示設定"
        '
        'VCutDouble_PictureBox
        '
        Me.VCutDouble_PictureBox.BackColor = System.Drawing.Color.GreenYellow
        Me.VCutDouble_PictureBox.Location = New System.Drawing.Point(160, 255)
        Me.VCutDouble_PictureBox.Name = "VCutDouble_PictureBox"
        Me.VCutDouble_PictureBox.Size = New System.Drawing.Size(30, 15)
        Me.VCutDouble_PictureBox.TabIndex = 29
        Me.VCutDouble_PictureBox.TabStop = False
        '
        'VCutSingleR_PictureBox
        '
        Me.VCutSingleR_PictureBox.BackColor = System.Drawing.Color.GreenYellow
        Me.VCutSingleR_PictureBox.Location = New System.Drawing.Point(160, 235)
        Me.VCutSingleR_PictureBox.Name = "VCutSingleR_PictureBox"
        Me.VCutSingleR_PictureBox.Size = New System.Drawing.Size(30, 15)
        Me.VCutSingleR_PictureBox.TabIndex = 28
        Me.VCutSingleR_PictureBox.TabStop = False
        '
        'VCutSingleL_PictureBox
        '
        Me.VCutSingleL_PictureBox.BackColor = System.Drawing.Color.GreenYellow
        Me.VCutSingleL_PictureBox.Location = New System.Drawing.Point(160, 235)
        Me.VCutSingleL_PictureBox.Name = "VCutSingleL_PictureBox"
        Me.VCutSingleL_PictureBox.Size = New System.Drawing.Size(30, 15)
        Me.VCutSingleL_PictureBox.TabIndex = 27
        Me.VCutSingleL_PictureBox.TabStop = False
        '
        'VCutDouble_Label
        '
        Me.VCutDouble_Label.AutoSize = True
        Me.VCutDouble_Label.Location = New System.Drawing.Point(25, 257)
        Me.VCutDouble_Label.Name = "VCutDouble_Label"
        Me.VCutDouble_Label.Size = New System.Drawing.Size(66, 12)
        Me.VCutDouble_Label.TabIndex = 26
        Me.VCutDouble_Label.Text = "VCutDouble"
        '
        'VCutSingleR_Label
        '
        Me.VCutSingleR_Label.AutoSize = True
        Me.VCutSingleR_Label.Location = New System.Drawing.Point(25, 236)
        Me.VCutSingleR_Label.Name = "VCutSingleR_Label"
        Me.VCutSingleR_Label.Size = New System.Drawing.Size(70, 12)
        Me.VCutSingleR_Label.TabIndex = 25
        Me.VCutSingleR_Label.Text = "VCutSingleR"
        '
        'VCutSingleL_Label
        '
        Me.VCutSingleL_Label.AutoSize = True
        Me.VCutSingleL_Label.Location = New System.Drawing.Point(25, 235)
        Me.VCutSingleL_Label.Name = "VCutSingleL_Label"
        Me.VCutSingleL_Label.Size = New System.Drawing.Size(68, 12)
        Me.VCutSingleL_Label.TabIndex = 24
        Me.VCutSingleL_Label.Text = "VCutSingleL"
        '
        'VCutLine_CheckBox
        '
        Me.VCutLine_CheckBox.AutoSize = True
        Me.VCutLine_CheckBox.Location = New System.Drawing.Point(6, 215)
        Me.VCutLine_CheckBox.Name = "VCutLine_CheckBox"
        Me.VCutLine_CheckBox.Size = New System.Drawing.Size(71, 16)
        Me.VCutLine_CheckBox.TabIndex = 23
        Me.VCutLine_CheckBox.Text = "VCutLine"
        Me.VCutLine_CheckBox.UseVisualStyleBackColor = True
        '
        'VCutLine_PictureBox
        '
        Me.VCutLine_PictureBox.BackColor = System.Drawing.Color.GreenYellow
        Me.VCutLine_PictureBox.Location = New System.Drawing.Point(160, 215)
        Me.VCutLine_PictureBox.Name = "VCutLine_PictureBox"
        Me.VCutLine_PictureBox.Size = New System.Drawing.Size(30, 15)
        Me.VCutLine_PictureBox.TabIndex = 22
        Me.VCutLine_PictureBox.TabStop = False
        '
        'OriginalLine_PictureBox
        '
        Me.OriginalLine_PictureBox.BackColor = System.Drawing.Color.GreenYellow
        Me.OriginalLine_PictureBox.Location = New System.Drawing.Point(160, 195)
        Me.OriginalLine_PictureBox.Name = "OriginalLine_PictureBox"
        Me.OriginalLine_PictureBox.Size = New System.Drawing.Size(30, 15)
        Me.OriginalLine_PictureBox.TabIndex = 21
        Me.OriginalLine_PictureBox.TabStop = False
        '
        'ToolPos_PictureBox
        '
        Me.ToolPos_PictureBox.BackColor = System.Drawing.Color.GreenYellow
        Me.ToolPos_PictureBox.Location = New System.Drawing.Point(160, 175)
        Me.ToolPos_PictureBox.Name = "ToolPos_PictureBox"
        Me.ToolPos_PictureBox.Size = New System.Drawing.Size(30, 15)
        Me.ToolPos_PictureBox.TabIndex = 20
        Me.ToolPos_PictureBox.TabStop = False
        '
        'CutOrder_PictureBox
        '
        Me.CutOrder_PictureBox.BackColor = System.Drawing.Color.GreenYellow
        Me.CutOrder_PictureBox.Location = New System.Drawing.Point(160, 155)
        Me.CutOrder_PictureBox.Name = "CutOrder_PictureBox"
        Me.CutOrder_PictureBox.Size = New System.Drawing.Size(30, 15)
        Me.CutOrder_PictureBox.TabIndex = 19
        Me.CutOrder_PictureBox.TabStop = False
        '
        'HeadMove_PictureBox
        '
        Me.HeadMove_PictureBox.BackColor = System.Drawing.Color.GreenYellow
        Me.HeadMove_PictureBox.Location = New System.Drawing.Point(160, 135)
        Me.HeadMove_PictureBox.Name = "HeadMove_PictureBox"
        Me.HeadMove_PictureBox.Size = New System.Drawing.Size(30, 15)
        Me.HeadMove_PictureBox.TabIndex = 18
        Me.HeadMove_PictureBox.TabStop = False
        '
        'EndPos_PictureBox
        '
        Me.EndPos_PictureBox.BackColor = System.Drawing.Color.GreenYellow
        Me.EndPos_PictureBox.Location = New System.Drawing.Point(160, 115)
        Me.EndPos_PictureBox.Name = "EndPos_PictureBox"
        Me.EndPos_PictureBox.Size = New System.Drawing.Size(30, 15)
        Me.EndPos_PictureBox.TabIndex = 17
        Me.EndPos_PictureBox.TabStop = False
        '
        'StartPos_PictureBox
        '
        Me.StartPos_PictureBox.BackColor = System.Drawing.Color.GreenYellow
        Me.StartPos_PictureBox.Location = New System.Drawing.Point(160, 95)
        Me.StartPos_PictureBox.Name = "StartPos_PictureBox"
        Me.StartPos_PictureBox.Size = New System.Drawing.Size(30, 15)
        Me.StartPos_PictureBox.TabIndex = 16
        Me.StartPos_PictureBox.TabStop = False
        '
        'CutDirectionArrow_PictureBox
        '
        Me.CutDirectionArrow_PictureBox.BackColor = System.Drawing.Color.GreenYellow
        Me.CutDirectionArrow_PictureBox.Location = New System.Drawing.Point(160, 75)
        Me.CutDirectionArrow_PictureBox.Name = "CutDirectionArrow_PictureBox"
        Me.CutDirectionArrow_PictureBox.Size = New System.Drawing.Size(30, 15)
        Me.CutDirectionArrow_PictureBox.TabIndex = 15
        Me.CutDirectionArrow_PictureBox.TabStop = False
        '
        'CW_PictureBox
        '
        Me.CW_PictureBox.BackColor = System.Drawing.Color.GreenYellow
        Me.CW_PictureBox.Location = New System.Drawing.Point(160, 55)
        Me.CW_PictureBox.Name = "CW_PictureBox"
        Me.CW_PictureBox.Size = New System.Drawing.Size(30, 15)
        Me.CW_PictureBox.TabIndex = 14
        Me.CW_PictureBox.TabStop = False
        '
        'CCW_PictureBox
        '
        Me.CCW_PictureBox.BackColor = System.Drawing.Color.GreenYellow
        Me.CCW_PictureBox.Location = New System.Drawing.Point(160, 35)
        Me.CCW_PictureBox.Name = "CCW_PictureBox"
        Me.CCW_PictureBox.Size = New System.Drawing.Size(30, 15)
        Me.CCW_PictureBox.TabIndex = 13
        Me.CCW_PictureBox.TabStop = False
        '
        'OriginalLine_CheckBox
        '
        Me.OriginalLine_CheckBox.AutoSize = True
        Me.OriginalLine_CheckBox.Location = New System.Drawing.Point(6, 195)
        Me.OriginalLine_CheckBox.Name = "OriginalLine_CheckBox"
        Me.OriginalLine_CheckBox.Size = New System.Drawing.Size(84, 16)
        Me.OriginalLine_CheckBox.TabIndex = 12
        Me.OriginalLine_CheckBox.Text = "OriginalLine"
        Me.OriginalLine_CheckBox.UseVisualStyleBackColor = True
        '
        'ToolPos_CheckBox
        '
        Me.ToolPos_CheckBox.AutoSize = True
        Me.ToolPos_CheckBox.Location = New System.Drawing.Point(6, 175)
        Me.ToolPos_CheckBox.Name = "ToolPos_CheckBox"
        Me.ToolPos_CheckBox.Size = New System.Drawing.Size(65, 16)
        Me.ToolPos_CheckBox.TabIndex = 11
        Me.ToolPos_CheckBox.Text = "ToolPos"
        Me.ToolPos_CheckBox.UseVisualStyleBackColor = True
        '
        'CutOrder_CheckBox
        '
        Me.CutOrder_CheckBox.AutoSize = True
        Me.CutOrder_CheckBox.Location = New System.Drawing.Point(6, 155)
        Me.CutOrder_CheckBox.Name = "CutOrder_CheckBox"
        Me.CutOrder_CheckBox.Size = New System.Drawing.Size(70, 16)
        Me.CutOrder_CheckBox.TabIndex = 10
        Me.CutOrder_CheckBox.Text = "CutOrder"
        Me.CutOrder_CheckBox.UseVisualStyleBackColor = True
        '
        'HeadMove_CheckBox
        '
        Me.HeadMove_CheckBox.AutoSize = True
        Me.HeadMove_CheckBox.Location = New System.Drawing.Point(6, 135)
        Me.HeadMove_CheckBox.Name = "HeadMove_CheckBox"
        Me.HeadMove_CheckBox.Size = New System.Drawing.Size(77, 16)
        Me.HeadMove_CheckBox.TabIndex = 9
        Me.HeadMove_CheckBox.Text = "HeadMove"
        Me.HeadMove_CheckBox.UseVisualStyleBackColor = True
        '
        'EndPos_CheckBox
        '
        Me.EndPos_CheckBox.AutoSize = True
        Me.EndPos_CheckBox.Location = New System.Drawing.Point(6, 115)
        Me.EndPos_CheckBox.Name = "EndPos_CheckBox"
        Me.EndPos_CheckBox.Size = New System.Drawing.Size(62, 16)
        Me.EndPos_CheckBox.TabIndex = 8
        Me.EndPos_CheckBox.Text = "EndPos"
        Me.EndPos_CheckBox.UseVisualStyleBackColor = True
        '
        'StartPos_CheckBox
        '
        Me.StartPos_CheckBox.AutoSize = True
        Me.StartPos_CheckBox.Location = New System.Drawing.Point(6, 95)
        Me.StartPos_CheckBox.Name = "StartPos_CheckBox"
        Me.StartPos_CheckBox.Size = New System.Drawing.Size(68, 16)
        Me.StartPos_CheckBox.TabIndex = 7
        Me.StartPos_CheckBox.Text = "StartPos"
        Me.StartPos_CheckBox.UseVisualStyleBackColor = True
        '
        'CutDirectionArrow_CheckBox
        '
        Me.CutDirectionArrow_CheckBox.AutoSize = True
        Me.CutDirectionArrow_CheckBox.Location = New System.Drawing.Point(25, 75)
        Me.CutDirectionArrow_CheckBox.Name = "CutDirectionArrow_CheckBox"
        Me.CutDirectionArrow_CheckBox.Size = New System.Drawing.Size(118, 16)
        Me.CutDirectionArrow_CheckBox.TabIndex = 6
        Me.CutDirectionArrow_CheckBox.Text = "CutDirectionArrow"
        Me.CutDirectionArrow_CheckBox.UseVisualStyleBackColor = True
        '
        'CW_Label
        '
        Me.CW_Label.AutoSize = True
        Me.CW_Label.Location = New System.Drawing.Point(25, 55)
        Me.CW_Label.Name = "CW_Label"
        Me.CW_Label.Size = New System.Drawing.Size(22, 12)
        Me.CW_Label.TabIndex = 5
        Me.CW_Label.Text = "CW"
        '
        'CCW_Label
        '
        Me.CCW_Label.AutoSize = True
        Me.CCW_Label.Location = New System.Drawing.Point(25, 35)
        Me.CCW_Label.Name = "CCW_Label"
        Me.CCW_Label.Size = New System.Drawing.Size(30, 12)
        Me.CCW_Label.TabIndex = 4
        Me.CCW_Label.Text = "CCW"
        '
        'CutDirection_CheckBox
        '
        Me.CutDirection_CheckBox.AutoSize = True
        Me.CutDirection_CheckBox.Location = New System.Drawing.Point(6, 15)
        Me.CutDirection_CheckBox.Name = "CutDirection_CheckBox"
        Me.CutDirection_CheckBox.Size = New System.Drawing.Size(88, 16)
        Me.CutDirection_CheckBox.TabIndex = 3
        Me.CutDirection_CheckBox.Text = "CutDirection"
        Me.CutDirection_CheckBox.UseVisualStyleBackColor = True
        '
        'Simulation_GroupBox
        '
        Me.Simulation_GroupBox.Controls.Add(Me.Rewind_PictureBox)
        Me.Simulation_GroupBox.Controls.Add(Me.Terminate_PictureBox)
        Me.Simulation_GroupBox.Controls.Add(Me.PlayButton_PictureBox)
        Me.Simulation_GroupBox.Controls.Add(Me.PlaySpeed_Label)
        Me.Simulation_GroupBox.Controls.Add(Me.CutPreview_TrackBar)
        Me.Simulation_GroupBox.Controls.Add(Me.PlaySpeed_UpDown)
        Me.Simulation_GroupBox.Location = New System.Drawing.Point(636, 353)
        Me.Simulation_GroupBox.Name = "Simulation_GroupBox"
        Me.Simulation_GroupBox.Size = New System.Drawing.Size(200, 120)
        Me.Simulation_GroupBox.TabIndex = 8
        Me.Simulation_GroupBox.TabStop = False
        Me.Simulation_GroupBox.Text = "シミュレーション"
        '
        'Rewind_PictureBox
        '
        Me.Rewind_PictureBox.BackColor = System.Drawing.SystemColors.Control
        Me.Rewind_PictureBox.BackgroundImage = My.Resources.Resources.CutPreviewDlg_kCPRewindIcon
        Me.Rewind_PictureBox.Location = New System.Drawing.Point(20, 18)
        Me.Rewind_PictureBox.Name = "Rewind_PictureBox"
        Me.Rewind_PictureBox.Size = New System.Drawing.Size(24, 24)
        Me.Rewind_PictureBox.TabIndex = 32
        Me.Rewind_PictureBox.TabStop = False
        '
        'Terminate_PictureBox
        '
        Me.Terminate_PictureBox.BackColor = System.Drawing.SystemColors.Control
        Me.Terminate_PictureBox.BackgroundImage = My.Resources.Resources.CutPreviewDlg_kCPTerminateIcon
        Me.Terminate_PictureBox.Location = New System.Drawing.Point(156, 18)
        Me.Terminate_PictureBox.Name = "Terminate_PictureBox"
        Me.Terminate_PictureBox.Size = New System.Drawing.Size(24, 24)
        Me.Terminate_PictureBox.TabIndex = 31
        Me.Terminate_PictureBox.TabStop = False
        '
        'PlayButton_PictureBox
        '
        Me.PlayButton_PictureBox.BackColor = System.Drawing.SystemColors.Control
        Me.PlayButton_PictureBox.BackgroundImage = CType(resources.GetObject("PlayButton_PictureBox.BackgroundImage"), System.Drawing.Image)
        Me.PlayButton_PictureBox.Location = New System.Drawing.Point(88, 18)
        Me.PlayButton_PictureBox.Name = "PlayButton_PictureBox"
        Me.PlayButton_PictureBox.Size = New System.Drawing.Size(24, 24)
        Me.PlayButton_PictureBox.TabIndex = 30
        Me.PlayButton_PictureBox.TabStop = False
        '
        'PlaySpeed_Label
        '
        Me.PlaySpeed_Label.AutoSize = True
        Me.PlaySpeed_Label.Location = New System.Drawing.Point(17, 92)
        Me.PlaySpeed_Label.Name = "PlaySpeed_Label"
        Me.PlaySpeed_Label.Size = New System.Drawing.Size(58, 12)
        Me.PlaySpeed_Label.TabIndex = 27
        Me.PlaySpeed_Label.Text = "PlaySpeed"
        '
        'CutPreviewDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(854, 481)
        Me.Controls.Add(Me.Simulation_GroupBox)
        Me.Controls.Add(Me.ViewSetting_GroupBox)
        Me.Controls.Add(Me.DialogClose_Button)
        Me.Controls.Add(Me.Preview_PictureBox)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CutPreviewDialog"
        Me.ShowIcon = False
        Me.Text = "CutPreviewDialog"
        CType(Me.Preview_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PlaySpeed_UpDown, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CutPreview_TrackBar, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ViewSetting_GroupBox.ResumeLayout(False)
        Me.ViewSetting_GroupBox.PerformLayout()
        CType(Me.VCutDouble_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VCutSingleR_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VCutSingleL_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VCutLine_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OriginalLine_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ToolPos_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CutOrder_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.HeadMove_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EndPos_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.StartPos_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CutDirectionArrow_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CW_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CCW_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Simulation_GroupBox.ResumeLayout(False)
        Me.Simulation_GroupBox.PerformLayout()
        CType(Me.Rewind_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Terminate_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PlayButton_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Preview_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents CutPreview_Timer As System.Windows.Forms.Timer
    Friend WithEvents PlaySpeed_UpDown As System.Windows.Forms.NumericUpDown
    Friend WithEvents CutPreview_TrackBar As System.Windows.Forms.TrackBar
    Friend WithEvents DialogClose_Button As System.Windows.Forms.Button
    Friend WithEvents ViewSetting_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents Simulation_GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents CutDirection_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CCW_Label As System.Windows.Forms.Label
    Friend WithEvents OriginalLine_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents ToolPos_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents CutOrder_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents HeadMove_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents EndPos_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents StartPos_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents CutDirectionArrow_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents CW_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents CCW_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents OriginalLine_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents ToolPos_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CutOrder_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents HeadMove_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents EndPos_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents StartPos_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CutDirectionArrow_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents CW_Label As System.Windows.Forms.Label
    Friend WithEvents VCutDouble_Label As System.Windows.Forms.Label
    Friend WithEvents VCutSingleR_Label As System.Windows.Forms.Label
    Friend WithEvents VCutSingleL_Label As System.Windows.Forms.Label
    Friend WithEvents VCutLine_CheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents VCutLine_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents VCutDouble_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents VCutSingleR_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents VCutSingleL_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents PlaySpeed_Label As System.Windows.Forms.Label
    Friend WithEvents PlayButton_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents Rewind_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents Terminate_PictureBox As System.Windows.Forms.PictureBox
End Class

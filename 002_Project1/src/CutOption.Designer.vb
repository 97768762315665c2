<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CutOption
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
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
    Public WithEvents CutTimes As System.Windows.Forms.TextBox
    Public WithEvents MinDiameter As System.Windows.Forms.TextBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents WorkCheck As System.Windows.Forms.CheckBox
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents BreakText As System.Windows.Forms.TextBox
    Public WithEvents BreakCheck As System.Windows.Forms.CheckBox
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Option8 As System.Windows.Forms.RadioButton
    Public WithEvents OffsetY As System.Windows.Forms.TextBox
    Public WithEvents Option7 As System.Windows.Forms.RadioButton
    Public WithEvents Option6 As System.Windows.Forms.RadioButton
    Public WithEvents Option5 As System.Windows.Forms.RadioButton
    Public WithEvents Option4 As System.Windows.Forms.RadioButton
    Public WithEvents Option3 As System.Windows.Forms.RadioButton
    Public WithEvents OffsetX As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Command3 As System.Windows.Forms.Button
    Public WithEvents Press As System.Windows.Forms.TextBox
    Public WithEvents Option2 As System.Windows.Forms.RadioButton
    Public WithEvents Option1 As System.Windows.Forms.RadioButton
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents subSita6 As System.Windows.Forms.TextBox
    Public WithEvents subSita5 As System.Windows.Forms.TextBox
    Public WithEvents subSita4 As System.Windows.Forms.TextBox
    Public WithEvents subSita3 As System.Windows.Forms.TextBox
    Public WithEvents subSita2 As System.Windows.Forms.TextBox
    Public WithEvents subSita1 As System.Windows.Forms.TextBox
    Public WithEvents Sita6 As System.Windows.Forms.TextBox
    Public WithEvents Sita5 As System.Windows.Forms.TextBox
    Public WithEvents Sita4 As System.Windows.Forms.TextBox
    Public WithEvents Sita3 As System.Windows.Forms.TextBox
    Public WithEvents Sita2 As System.Windows.Forms.TextBox
    Public WithEvents Sita1 As System.Windows.Forms.TextBox
    Public WithEvents HeadName2 As System.Windows.Forms.Label
    Public WithEvents HeadName1 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.CutTimes = New System.Windows.Forms.TextBox()
        Me.MinDiameter = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.WorkCheck = New System.Windows.Forms.CheckBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.BreakText = New System.Windows.Forms.TextBox()
        Me.BreakCheck = New System.Windows.Forms.CheckBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Option8 = New System.Windows.Forms.RadioButton()
        Me.OffsetY = New System.Windows.Forms.TextBox()
        Me.Option7 = New System.Windows.Forms.RadioButton()
        Me.Option6 = New System.Windows.Forms.RadioButton()
        Me.Option5 = New System.Windows.Forms.RadioButton()
        Me.Option4 = New System.Windows.Forms.RadioButton()
        Me.Option3 = New System.Windows.Forms.RadioButton()
        Me.OffsetX = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Command4 = New System.Windows.Forms.Button()
        Me.Command3 = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.Press = New System.Windows.Forms.TextBox()
        Me.Option2 = New System.Windows.Forms.RadioButton()
        Me.Option1 = New System.Windows.Forms.RadioButton()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.subSita6 = New System.Windows.Forms.TextBox()
        Me.subSita5 = New System.Windows.Forms.TextBox()
        Me.subSita4 = New System.Windows.Forms.TextBox()
        Me.subSita3 = New System.Windows.Forms.TextBox()
        Me.subSita2 = New System.Windows.Forms.TextBox()
        Me.subSita1 = New System.Windows.Forms.TextBox()
        Me.Sita6 = New System.Windows.Forms.TextBox()
        Me.Sita5 = New System.Windows.Forms.TextBox()
        Me.Sita4 = New System.Windows.Forms.TextBox()
        Me.Sita3 = New System.Windows.Forms.TextBox()
        Me.Sita2 = New System.Windows.Forms.TextBox()
        Me.Sita1 = New System.Windows.Forms.TextBox()
        Me.HeadName2 = New System.Windows.Forms.Label()
        Me.HeadName1 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame6.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.CutTimes)
        Me.Frame6.Controls.Add(Me.MinDiameter)
        Me.Frame6.Controls.Add(Me.Label17)
        Me.Frame6.Controls.Add(Me.Label16)
        Me.Frame6.Controls.Add(Me.Label15)
        Me.Frame6.Controls.Add(Me.Label14)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(40, 352)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(540, 56)
        Me.Frame6.TabIndex = 7
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "円の回数切り"
        '
        'CutTimes
        '
        Me.CutTimes.BackColor = System.Drawing.SystemColors.Window
        Me.CutTimes.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CutTimes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CutTimes.Location = New System.Drawing.Point(402, 21)
        Me.CutTimes.MaxLength = 2
        Me.CutTimes.Multiline = True
        Me.CutTimes.Name = "CutTimes"
        Me.CutTimes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CutTimes.Size = New System.Drawing.Size(46, 19)
        Me.CutTimes.TabIndex = 3
        Me.CutTimes.Text = "0"
        Me.CutTimes.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'MinDiameter
        '
        Me.MinDiameter.BackColor = System.Drawing.SystemColors.Window
        Me.MinDiameter.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.MinDiameter.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MinDiameter.Location = New System.Drawing.Point(107, 21)
        Me.MinDiameter.MaxLength = 0
        Me.MinDiameter.Multiline = True
        Me.MinDiameter.Name = "MinDiameter"
        Me.MinDiameter.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MinDiameter.Size = New System.Drawing.Size(92, 19)
        Me.MinDiameter.TabIndex = 1
        Me.MinDiameter.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(205, 21)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(35, 18)
        Me.Label17.TabIndex = 5
        Me.Label17.Text = "mm"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(454, 21)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(69, 18)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "回"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(252, 21)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(144, 18)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "追加カット回数"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(18, 21)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(83, 19)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "直径"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.WorkCheck)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(392, 296)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(185, 50)
        Me.Frame5.TabIndex = 4
        Me.Frame5.TabStop = False
        '
        'WorkCheck
        '
        Me.WorkCheck.BackColor = System.Drawing.SystemColors.Control
        Me.WorkCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me.WorkCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me.WorkCheck.Location = New System.Drawing.Point(14, 20)
        Me.WorkCheck.Name = "WorkCheck"
        Me.WorkCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.WorkCheck.Size = New System.Drawing.Size(161, 18)
        Me.WorkCheck.TabIndex = 0
        Me.WorkCheck.Text = "ワーク押え"
        Me.WorkCheck.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.BreakText)
        Me.Frame3.Controls.Add(Me.BreakCheck)
        Me.Frame3.Controls.Add(Me.Label13)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(41, 296)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(344, 49)
        Me.Frame3.TabIndex = 3
        Me.Frame3.TabStop = False
        '
        'BreakText
        '
        Me.BreakText.BackColor = System.Drawing.SystemColors.Window
        Me.BreakText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.BreakText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.BreakText.Location = New System.Drawing.Point(217, 19)
        Me.BreakText.MaxLength = 0
        Me.BreakText.Multiline = True
        Me.BreakText.Name = "BreakText"
        Me.BreakText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BreakText.Size = New System.Drawing.Size(81, 19)
        Me.BreakText.TabIndex = 1
        Me.BreakText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'BreakCheck
        '
        Me.BreakCheck.BackColor = System.Drawing.SystemColors.Control
        Me.BreakCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me.BreakCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BreakCheck.Location = New System.Drawing.Point(8, 20)
        Me.BreakCheck.Name = "BreakCheck"
        Me.BreakCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BreakCheck.Size = New System.Drawing.Size(201, 18)
        Me.BreakCheck.TabIndex = 0
        Me.BreakCheck.Text = "刃先チェック"
        Me.BreakCheck.UseVisualStyleBackColor = False
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(304, 23)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(23, 12)
        Me.Label13.TabIndex = 2
        Me.Label13.Text = "mm"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Option8)
        Me.Frame1.Controls.Add(Me.OffsetY)
        Me.Frame1.Controls.Add(Me.Option7)
        Me.Frame1.Controls.Add(Me.Option6)
        Me.Frame1.Controls.Add(Me.Option5)
        Me.Frame1.Controls.Add(Me.Option4)
        Me.Frame1.Controls.Add(Me.Option3)
        Me.Frame1.Controls.Add(Me.OffsetX)
        Me.Frame1.Controls.Add(Me.Label11)
        Me.Frame1.Controls.Add(Me.Label9)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Controls.Add(Me.Label10)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(392, 1)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(233, 185)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "終了時ヘッド位置"
        '
        'Option8
        '
        Me.Option8.BackColor = System.Drawing.SystemColors.Control
        Me.Option8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option8.Location = New System.Drawing.Point(112, 66)
        Me.Option8.Name = "Option8"
        Me.Option8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option8.Size = New System.Drawing.Size(112, 18)
        Me.Option8.TabIndex = 4
        Me.Option8.TabStop = True
        Me.Option8.Text = "しない"
        Me.Option8.UseVisualStyleBackColor = False
        '
        'OffsetY
        '
        Me.OffsetY.BackColor = System.Drawing.SystemColors.Window
        Me.OffsetY.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.OffsetY.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OffsetY.Location = New System.Drawing.Point(72, 136)
        Me.OffsetY.MaxLength = 0
        Me.OffsetY.Multiline = True
        Me.OffsetY.Name = "OffsetY"
        Me.OffsetY.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OffsetY.Size = New System.Drawing.Size(73, 19)
        Me.OffsetY.TabIndex = 7
        Me.OffsetY.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Option7
        '
        Me.Option7.BackColor = System.Drawing.SystemColors.Control
        Me.Option7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option7.Location = New System.Drawing.Point(8, 80)
        Me.Option7.Name = "Option7"
        Me.Option7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option7.Size = New System.Drawing.Size(110, 18)
        Me.Option7.TabIndex = 5
        Me.Option7.Text = "オフセット"
        Me.Option7.UseVisualStyleBackColor = False
        '
        'Option6
        '
        Me.Option6.BackColor = System.Drawing.SystemColors.Control
        Me.Option6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option6.Location = New System.Drawing.Point(112, 44)
        Me.Option6.Name = "Option6"
        Me.Option6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option6.Size = New System.Drawing.Size(113, 18)
        Me.Option6.TabIndex = 3
        Me.Option6.Text = "右下"
        Me.Option6.UseVisualStyleBackColor = False
        '
        'Option5
        '
        Me.Option5.BackColor = System.Drawing.SystemColors.Control
        Me.Option5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option5.Location = New System.Drawing.Point(8, 44)
        Me.Option5.Name = "Option5"
        Me.Option5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option5.Size = New System.Drawing.Size(105, 18)
        Me.Option5.TabIndex = 2
        Me.Option5.Text = "原点"
        Me.Option5.UseVisualStyleBackColor = False
        '
        'Option4
        '
        Me.Option4.BackColor = System.Drawing.SystemColors.Control
        Me.Option4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option4.Location = New System.Drawing.Point(112, 21)
        Me.Option4.Name = "Option4"
        Me.Option4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option4.Size = New System.Drawing.Size(113, 18)
        Me.Option4.TabIndex = 1
        Me.Option4.Text = "右上"
        Me.Option4.UseVisualStyleBackColor = False
        '
        'Option3
        '
        Me.Option3.BackColor = System.Drawing.SystemColors.Control
        Me.Option3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option3.Location = New System.Drawing.Point(8, 21)
        Me.Option3.Name = "Option3"
        Me.Option3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option3.Size = New System.Drawing.Size(97, 18)
        Me.Option3.TabIndex = 0
        Me.Option3.Text = "左上"
        Me.Option3.UseVisualStyleBackColor = False
        '
        'OffsetX
        '
        Me.OffsetX.BackColor = System.Drawing.SystemColors.Window
        Me.OffsetX.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.OffsetX.ForeColor = System.Drawing.SystemColors.WindowText
        Me.OffsetX.Location = New System.Drawing.Point(72, 104)
        Me.OffsetX.MaxLength = 0
        Me.OffsetX.Multiline = True
        Me.OffsetX.Name = "OffsetX"
        Me.OffsetX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OffsetX.Size = New System.Drawing.Size(73, 19)
        Me.OffsetX.TabIndex = 6
        Me.OffsetX.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(160, 139)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(23, 12)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "mm"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(48, 139)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(14, 12)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "Y:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(48, 107)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(14, 12)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "X:"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(160, 107)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(23, 12)
        Me.Label10.TabIndex = 8
        Me.Label10.Text = "mm"
        '
        'Command4
        '
        Me.Command4.BackColor = System.Drawing.SystemColors.Control
        Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command4.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command4.Location = New System.Drawing.Point(366, 424)
        Me.Command4.Name = "Command4"
        Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command4.Size = New System.Drawing.Size(97, 41)
        Me.Command4.TabIndex = 6
        Me.Command4.Text = "ｷｬﾝｾﾙ"
        Me.Command4.UseVisualStyleBackColor = False
        '
        'Command3
        '
        Me.Command3.BackColor = System.Drawing.SystemColors.Control
        Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command3.Location = New System.Drawing.Point(160, 424)
        Me.Command3.Name = "Command3"
        Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command3.Size = New System.Drawing.Size(97, 41)
        Me.Command3.TabIndex = 5
        Me.Command3.Text = "OK"
        Me.Command3.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.Press)
        Me.Frame2.Controls.Add(Me.Option2)
        Me.Frame2.Controls.Add(Me.Option1)
        Me.Frame2.Controls.Add(Me.Label12)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(392, 192)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(233, 91)
        Me.Frame2.TabIndex = 2
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "開始時刃先圧力補正"
        '
        'Press
        '
        Me.Press.BackColor = System.Drawing.SystemColors.Window
        Me.Press.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Press.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Press.Location = New System.Drawing.Point(144, 45)
        Me.Press.MaxLength = 0
        Me.Press.Multiline = True
        Me.Press.Name = "Press"
        Me.Press.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Press.Size = New System.Drawing.Size(65, 19)
        Me.Press.TabIndex = 2
        Me.Press.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Option2
        '
        Me.Option2.BackColor = System.Drawing.SystemColors.Control
        Me.Option2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option2.Location = New System.Drawing.Point(112, 21)
        Me.Option2.Name = "Option2"
        Me.Option2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option2.Size = New System.Drawing.Size(73, 18)
        Me.Option2.TabIndex = 1
        Me.Option2.Text = "しない"
        Me.Option2.UseVisualStyleBackColor = False
        '
        'Option1
        '
        Me.Option1.BackColor = System.Drawing.SystemColors.Control
        Me.Option1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Option1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.Location = New System.Drawing.Point(24, 21)
        Me.Option1.Name = "Option1"
        Me.Option1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Option1.Size = New System.Drawing.Size(57, 18)
        Me.Option1.TabIndex = 0
        Me.Option1.Text = "する"
        Me.Option1.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(8, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(130, 12)
        Me.Label12.TabIndex = 4
        Me.Label12.Text = "補正量"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(216, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(11, 12)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "g"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.subSita6)
        Me.Frame4.Controls.Add(Me.subSita5)
        Me.Frame4.Controls.Add(Me.subSita4)
        Me.Frame4.Controls.Add(Me.subSita3)
        Me.Frame4.Controls.Add(Me.subSita2)
        Me.Frame4.Controls.Add(Me.subSita1)
        Me.Frame4.Controls.Add(Me.Sita6)
        Me.Frame4.Controls.Add(Me.Sita5)
        Me.Frame4.Controls.Add(Me.Sita4)
        Me.Frame4.Controls.Add(Me.Sita3)
        Me.Frame4.Controls.Add(Me.Sita2)
        Me.Frame4.Controls.Add(Me.Sita1)
        Me.Frame4.Controls.Add(Me.HeadName2)
        Me.Frame4.Controls.Add(Me.HeadName1)
        Me.Frame4.Controls.Add(Me.Label8)
        Me.Frame4.Controls.Add(Me.Label7)
        Me.Frame4.Controls.Add(Me.Label6)
        Me.Frame4.Controls.Add(Me.Label3)
        Me.Frame4.Controls.Add(Me.Label2)
        Me.Frame4.Controls.Add(Me.Label1)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(8, 1)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(377, 287)
        Me.Frame4.TabIndex = 0
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "円θ補正"
        '
        'subSita6
        '
        Me.subSita6.BackColor = System.Drawing.SystemColors.Window
        Me.subSita6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.subSita6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.subSita6.Location = New System.Drawing.Point(257, 244)
        Me.subSita6.MaxLength = 0
        Me.subSita6.Multiline = True
        Me.subSita6.Name = "subSita6"
        Me.subSita6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.subSita6.Size = New System.Drawing.Size(89, 19)
        Me.subSita6.TabIndex = 11
        Me.subSita6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'subSita5
        '
        Me.subSita5.BackColor = System.Drawing.SystemColors.Window
        Me.subSita5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.subSita5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.subSita5.Location = New System.Drawing.Point(257, 204)
        Me.subSita5.MaxLength = 0
        Me.subSita5.Multiline = True
        Me.subSita5.Name = "subSita5"
        Me.subSita5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.subSita5.Size = New System.Drawing.Size(89, 19)
        Me.subSita5.TabIndex = 10
        Me.subSita5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'subSita4
        '
        Me.subSita4.BackColor = System.Drawing.SystemColors.Window
        Me.subSita4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.subSita4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.subSita4.Location = New System.Drawing.Point(257, 164)
        Me.subSita4.MaxLength = 0
        Me.subSita4.Multiline = True
        Me.subSita4.Name = "subSita4"
        Me.subSita4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.subSita4.Size = New System.Drawing.Size(89, 19)
        Me.subSita4.TabIndex = 9
        Me.subSita4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'subSita3
        '
        Me.subSita3.BackColor = System.Drawing.SystemColors.Window
        Me.subSita3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.subSita3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.subSita3.Location = New System.Drawing.Point(257, 124)
        Me.subSita3.MaxLength = 0
        Me.subSita3.Multiline = True
        Me.subSita3.Name = "subSita3"
        Me.subSita3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.subSita3.Size = New System.Drawing.Size(89, 19)
        Me.subSita3.TabIndex = 8
        Me.subSita3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'subSita2
        '
        Me.subSita2.BackColor = System.Drawing.SystemColors.Window
        Me.subSita2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.subSita2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.subSita2.Location = New System.Drawing.Point(257, 84)
        Me.subSita2.MaxLength = 0
        Me.subSita2.Multiline = True
        Me.subSita2.Name = "subSita2"
        Me.subSita2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.subSita2.Size = New System.Drawing.Size(89, 19)
        Me.subSita2.TabIndex = 7
        Me.subSita2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'subSita1
        '
        Me.subSita1.BackColor = System.Drawing.SystemColors.Window
        Me.subSita1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.subSita1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.subSita1.Location = New System.Drawing.Point(257, 44)
        Me.subSita1.MaxLength = 0
        Me.subSita1.Multiline = True
        Me.subSita1.Name = "subSita1"
        Me.subSita1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.subSita1.Size = New System.Drawing.Size(89, 19)
        Me.subSita1.TabIndex = 6
        Me.subSita1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Sita6
        '
        Me.Sita6.BackColor = System.Drawing.SystemColors.Window
        Me.Sita6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Sita6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Sita6.Location = New System.Drawing.Point(145, 244)
        Me.Sita6.MaxLength = 0
        Me.Sita6.Multiline = True
        Me.Sita6.Name = "Sita6"
        Me.Sita6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Sita6.Size = New System.Drawing.Size(89, 19)
        Me.Sita6.TabIndex = 5
        Me.Sita6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Sita5
        '
        Me.Sita5.BackColor = System.Drawing.SystemColors.Window
        Me.Sita5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Sita5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Sita5.Location = New System.Drawing.Point(145, 204)
        Me.Sita5.MaxLength = 0
        Me.Sita5.Multiline = True
        Me.Sita5.Name = "Sita5"
        Me.Sita5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Sita5.Size = New System.Drawing.Size(89, 19)
        Me.Sita5.TabIndex = 4
        Me.Sita5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Sita4
        '
        Me.Sita4.BackColor = System.Drawing.SystemColors.Window
        Me.Sita4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Sita4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Sita4.Location = New System.Drawing.Point(145, 164)
        Me.Sita4.MaxLength = 0
        Me.Sita4.Multiline = True
        Me.Sita4.Name = "Sita4"
        Me.Sita4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Sita4.Size = New System.Drawing.Size(89, 19)
        Me.Sita4.TabIndex = 3
        Me.Sita4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Sita3
        '
        Me.Sita3.BackColor = System.Drawing.SystemColors.Window
        Me.Sita3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Sita3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Sita3.Location = New System.Drawing.Point(145, 124)
        Me.Sita3.MaxLength = 0
        Me.Sita3.Multiline = True
        Me.Sita3.Name = "Sita3"
        Me.Sita3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Sita3.Size = New System.Drawing.Size(89, 19)
        Me.Sita3.TabIndex = 2
        Me.Sita3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Sita2
        '
        Me.Sita2.BackColor = System.Drawing.SystemColors.Window
        Me.Sita2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Sita2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Sita2.Location = New System.Drawing.Point(145, 84)
        Me.Sita2.MaxLength = 0
        Me.Sita2.Multiline = True
        Me.Sita2.Name = "Sita2"
        Me.Sita2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Sita2.Size = New System.Drawing.Size(89, 19)
        Me.Sita2.TabIndex = 1
        Me.Sita2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Sita1
        '
        Me.Sita1.BackColor = System.Drawing.SystemColors.Window
        Me.Sita1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Sita1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Sita1.Location = New System.Drawing.Point(145, 44)
        Me.Sita1.MaxLength = 0
        Me.Sita1.Multiline = True
        Me.Sita1.Name = "Sita1"
        Me.Sita1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Sita1.Size = New System.Drawing.Size(89, 19)
        Me.Sita1.TabIndex = 0
        Me.Sita1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HeadName2
        '
        Me.HeadName2.BackColor = System.Drawing.SystemColors.Control
        Me.HeadName2.Cursor = System.Windows.Forms.Cursors.Default
        Me.HeadName2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HeadName2.Location = New System.Drawing.Point(248, 19)
        Me.HeadName2.Name = "HeadName2"
        Me.HeadName2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HeadName2.Size = New System.Drawing.Size(105, 17)
        Me.HeadName2.TabIndex = 19
        Me.HeadName2.Text = "Ｃヘッド"
        Me.HeadName2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'HeadName1
        '
        Me.HeadName1.BackColor = System.Drawing.SystemColors.Control
        Me.HeadName1.Cursor = System.Windows.Forms.Cursors.Default
        Me.HeadName1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HeadName1.Location = New System.Drawing.Point(136, 19)
        Me.HeadName1.Name = "HeadName1"
        Me.HeadName1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HeadName1.Size = New System.Drawing.Size(105, 17)
        Me.HeadName1.TabIndex = 18
        Me.HeadName1.Text = "Ｂヘッド"
        Me.HeadName1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(8, 248)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(131, 12)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "100 <= R"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(8, 209)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(131, 12)
        Me.Label7.TabIndex = 16
        Me.Label7.Text = "50 <= R < 100"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(8, 169)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(131, 12)
        Me.Label6.TabIndex = 15
        Me.Label6.Text = "20 <= R < 50"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 129)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(131, 12)
        Me.Label3.TabIndex = 14
        Me.Label3.Text = "10 <= R < 20"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(131, 12)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "5 <= R < 10"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(131, 12)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "R < 5"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CutOption
        '
        Me.AcceptButton = Me.Command3
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.Command4
        Me.ClientSize = New System.Drawing.Size(633, 477)
        Me.ControlBox = False
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Command4)
        Me.Controls.Add(Me.Command3)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame4)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(151, 118)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CutOption"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "オプション設定"
        Me.Frame6.ResumeLayout(False)
        Me.Frame6.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ToolSet
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Public WithEvents AllPenPressDefText As System.Windows.Forms.TextBox
    Public WithEvents AllPenSpeedDefText As System.Windows.Forms.TextBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Label14 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents LowLength As System.Windows.Forms.TextBox
    Public WithEvents HighLength As System.Windows.Forms.TextBox
    Public WithEvents LowLim As System.Windows.Forms.TextBox
    Public WithEvents HighLim As System.Windows.Forms.TextBox
    Public WithEvents _OpRoller_5 As System.Windows.Forms.RadioButton
    Public WithEvents _OpPen_5 As System.Windows.Forms.RadioButton
    Public WithEvents _OpCut_5 As System.Windows.Forms.RadioButton
    Public WithEvents _OpLow_5 As System.Windows.Forms.RadioButton
    Public WithEvents _OpHigh_5 As System.Windows.Forms.RadioButton
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents _OpRoller_4 As System.Windows.Forms.RadioButton
    Public WithEvents _OpPen_4 As System.Windows.Forms.RadioButton
    Public WithEvents _OpCut_4 As System.Windows.Forms.RadioButton
    Public WithEvents _OpLow_4 As System.Windows.Forms.RadioButton
    Public WithEvents _OpHigh_4 As System.Windows.Forms.RadioButton
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents _OpRoller_3 As System.Windows.Forms.RadioButton
    Public WithEvents _OpPen_3 As System.Windows.Forms.RadioButton
    Public WithEvents _OpCut_3 As System.Windows.Forms.RadioButton
    Public WithEvents _OpLow_3 As System.Windows.Forms.RadioButton
    Public WithEvents _OpHigh_3 As System.Windows.Forms.RadioButton
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents _OpRoller_2 As System.Windows.Forms.RadioButton
    Public WithEvents _OpPen_2 As System.Windows.Forms.RadioButton
    Public WithEvents _OpCut_2 As System.Windows.Forms.RadioButton
    Public WithEvents _OpLow_2 As System.Windows.Forms.RadioButton
    Public WithEvents _OpHigh_2 As System.Windows.Forms.RadioButton
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents _OpRoller_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OpPen_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OpCut_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OpLow_1 As System.Windows.Forms.RadioButton
    Public WithEvents _OpHigh_1 As System.Windows.Forms.RadioButton
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents _OpRoller_0 As System.Windows.Forms.RadioButton
    Public WithEvents _OpHigh_0 As System.Windows.Forms.RadioButton
    Public WithEvents _OpLow_0 As System.Windows.Forms.RadioButton
    Public WithEvents _OpCut_0 As System.Windows.Forms.RadioButton
    Public WithEvents _OpPen_0 As System.Windows.Forms.RadioButton
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents CancelBtn As System.Windows.Forms.Button
    Public WithEvents OKBtn As System.Windows.Forms.Button
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label19 As System.Windows.Forms.Label
    Public WithEvents Label18 As System.Windows.Forms.Label
    Public WithEvents LowLenName As System.Windows.Forms.Label
    Public WithEvents HighLenName As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents LowLimName As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents HighLimName As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents LowName As System.Windows.Forms.Label
    Public WithEvents HighName As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents OpCut As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents OpHigh As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents OpLow As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents OpPen As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents OpRoller As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'このプロシージャはフォーム デザイナーを使用して変更できます。
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.AllPenPressDefText = New System.Windows.Forms.TextBox()
        Me.AllPenSpeedDefText = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.LowLength = New System.Windows.Forms.TextBox()
        Me.HighLength = New System.Windows.Forms.TextBox()
        Me.LowLim = New System.Windows.Forms.TextBox()
        Me.HighLim = New System.Windows.Forms.TextBox()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me._OpRoller_5 = New System.Windows.Forms.RadioButton()
        Me._OpPen_5 = New System.Windows.Forms.RadioButton()
        Me._OpCut_5 = New System.Windows.Forms.RadioButton()
        Me._OpLow_5 = New System.Windows.Forms.RadioButton()
        Me._OpHigh_5 = New System.Windows.Forms.RadioButton()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me._OpRoller_4 = New System.Windows.Forms.RadioButton()
        Me._OpPen_4 = New System.Windows.Forms.RadioButton()
        Me._OpCut_4 = New System.Windows.Forms.RadioButton()
        Me._OpLow_4 = New System.Windows.Forms.RadioButton()
        Me._OpHigh_4 = New System.Windows.Forms.RadioButton()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me._OpRoller_3 = New System.Windows.Forms.RadioButton()
        Me._OpPen_3 = New System.Windows.Forms.RadioButton()
        Me._OpCut_3 = New System.Windows.Forms.RadioButton()
        Me._OpLow_3 = New System.Windows.Forms.RadioButton()
        Me._OpHigh_3 = New System.Windows.Forms.RadioButton()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me._OpRoller_2 = New System.Windows.Forms.RadioButton()
        Me._OpPen_2 = New System.Windows.Forms.RadioButton()
        Me._OpCut_2 = New System.Windows.Forms.RadioButton()
        Me._OpLow_2 = New System.Windows.Forms.RadioButton()
        Me._OpHigh_2 = New System.Windows.Forms.RadioButton()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me._OpRoller_1 = New System.Windows.Forms.RadioButton()
        Me._OpPen_1 = New System.Windows.Forms.RadioButton()
        Me._OpCut_1 = New System.Windows.Forms.RadioButton()
        Me._OpLow_1 = New System.Windows.Forms.RadioButton()
        Me._OpHigh_1 = New System.Windows.Forms.RadioButton()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._OpRoller_0 = New System.Windows.Forms.RadioButton()
        Me._OpHigh_0 = New System.Windows.Forms.RadioButton()
        Me._OpLow_0 = New System.Windows.Forms.RadioButton()
        Me._OpCut_0 = New System.Windows.Forms.RadioButton()
        Me._OpPen_0 = New System.Windows.Forms.RadioButton()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.OKBtn = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.LowLenName = New System.Windows.Forms.Label()
        Me.HighLenName = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.LowLimName = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.HighLimName = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LowName = New System.Windows.Forms.Label()
        Me.HighName = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.OpCut = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.OpHigh = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.OpLow = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.OpPen = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.OpRoller = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Frame7.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.OpCut, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OpHigh, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OpLow, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OpPen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OpRoller, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me.AllPenPressDefText)
        Me.Frame7.Controls.Add(Me.AllPenSpeedDefText)
        Me.Frame7.Controls.Add(Me.Label3)
        Me.Frame7.Controls.Add(Me.Label16)
        Me.Frame7.Controls.Add(Me.Label14)
        Me.Frame7.Controls.Add(Me.Label12)
        Me.Frame7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame7.Location = New System.Drawing.Point(112, 336)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(441, 65)
        Me.Frame7.TabIndex = 32
        Me.Frame7.TabStop = False
        Me.Frame7.Text = My.Resources.Resources.str0326
        '
        'AllPenPressDefText
        '
        Me.AllPenPressDefText.BackColor = System.Drawing.SystemColors.Window
        Me.AllPenPressDefText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.AllPenPressDefText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AllPenPressDefText.Location = New System.Drawing.Point(104, 29)
        Me.AllPenPressDefText.MaxLength = 0
        Me.AllPenPressDefText.Name = "AllPenPressDefText"
        Me.AllPenPressDefText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AllPenPressDefText.Size = New System.Drawing.Size(73, 19)
        Me.AllPenPressDefText.TabIndex = 1
        '
        'AllPenSpeedDefText
        '
        Me.AllPenSpeedDefText.BackColor = System.Drawing.SystemColors.Window
        Me.AllPenSpeedDefText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.AllPenSpeedDefText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.AllPenSpeedDefText.Location = New System.Drawing.Point(320, 28)
        Me.AllPenSpeedDefText.MaxLength = 0
        Me.AllPenSpeedDefText.Name = "AllPenSpeedDefText"
        Me.AllPenSpeedDefText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AllPenSpeedDefText.Size = New System.Drawing.Size(73, 19)
        Me.AllPenSpeedDefText.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(6, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(97, 17)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = My.Resources.Resources.str0323
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(392, 32)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(33, 17)
        Me.Label16.TabIndex = 4
        Me.Label16.Text = "cm/s"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(250, 32)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(65, 17)
        Me.Label14.TabIndex = 3
        Me.Label14.Text = My.Resources.Resources.str0324
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(176, 32)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(17, 25)
        Me.Label12.TabIndex = 2
        Me.Label12.Text = "ｇ"
        '
        'LowLength
        '
        Me.LowLength.BackColor = System.Drawing.SystemColors.Window
        Me.LowLength.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.LowLength.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LowLength.Location = New System.Drawing.Point(604, 316)
        Me.LowLength.MaxLength = 0
        Me.LowLength.Multiline = True
        Me.LowLength.Name = "LowLength"
        Me.LowLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LowLength.Size = New System.Drawing.Size(65, 27)
        Me.LowLength.TabIndex = 3
        Me.LowLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HighLength
        '
        Me.HighLength.BackColor = System.Drawing.SystemColors.Window
        Me.HighLength.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.HighLength.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HighLength.Location = New System.Drawing.Point(604, 232)
        Me.HighLength.MaxLength = 0
        Me.HighLength.Multiline = True
        Me.HighLength.Name = "HighLength"
        Me.HighLength.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HighLength.Size = New System.Drawing.Size(65, 27)
        Me.HighLength.TabIndex = 2
        Me.HighLength.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LowLim
        '
        Me.LowLim.BackColor = System.Drawing.SystemColors.Window
        Me.LowLim.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.LowLim.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LowLim.Location = New System.Drawing.Point(604, 156)
        Me.LowLim.MaxLength = 0
        Me.LowLim.Multiline = True
        Me.LowLim.Name = "LowLim"
        Me.LowLim.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LowLim.Size = New System.Drawing.Size(65, 27)
        Me.LowLim.TabIndex = 1
        Me.LowLim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HighLim
        '
        Me.HighLim.BackColor = System.Drawing.SystemColors.Window
        Me.HighLim.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.HighLim.ForeColor = System.Drawing.SystemColors.WindowText
        Me.HighLim.Location = New System.Drawing.Point(604, 76)
        Me.HighLim.MaxLength = 0
        Me.HighLim.Multiline = True
        Me.HighLim.Name = "HighLim"
        Me.HighLim.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HighLim.Size = New System.Drawing.Size(65, 27)
        Me.HighLim.TabIndex = 0
        Me.HighLim.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me._OpRoller_5)
        Me.Frame6.Controls.Add(Me._OpPen_5)
        Me.Frame6.Controls.Add(Me._OpCut_5)
        Me.Frame6.Controls.Add(Me._OpLow_5)
        Me.Frame6.Controls.Add(Me._OpHigh_5)
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(96, 288)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(471, 41)
        Me.Frame6.TabIndex = 11
        Me.Frame6.TabStop = False
        '
        '_OpRoller_5
        '
        Me._OpRoller_5.BackColor = System.Drawing.SystemColors.Control
        Me._OpRoller_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpRoller_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpRoller.SetIndex(Me._OpRoller_5, CType(5, Short))
        Me._OpRoller_5.Location = New System.Drawing.Point(416, 16)
        Me._OpRoller_5.Name = "_OpRoller_5"
        Me._OpRoller_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpRoller_5.Size = New System.Drawing.Size(18, 18)
        Me._OpRoller_5.TabIndex = 4
        Me._OpRoller_5.TabStop = True
        Me._OpRoller_5.UseVisualStyleBackColor = False
        '
        '_OpPen_5
        '
        Me._OpPen_5.BackColor = System.Drawing.SystemColors.Control
        Me._OpPen_5.Checked = True
        Me._OpPen_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpPen_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpPen.SetIndex(Me._OpPen_5, CType(5, Short))
        Me._OpPen_5.Location = New System.Drawing.Point(336, 16)
        Me._OpPen_5.Name = "_OpPen_5"
        Me._OpPen_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpPen_5.Size = New System.Drawing.Size(17, 18)
        Me._OpPen_5.TabIndex = 3
        Me._OpPen_5.TabStop = True
        Me._OpPen_5.UseVisualStyleBackColor = False
        '
        '_OpCut_5
        '
        Me._OpCut_5.BackColor = System.Drawing.SystemColors.Control
        Me._OpCut_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpCut_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpCut.SetIndex(Me._OpCut_5, CType(5, Short))
        Me._OpCut_5.Location = New System.Drawing.Point(240, 16)
        Me._OpCut_5.Name = "_OpCut_5"
        Me._OpCut_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpCut_5.Size = New System.Drawing.Size(17, 18)
        Me._OpCut_5.TabIndex = 2
        Me._OpCut_5.UseVisualStyleBackColor = False
        '
        '_OpLow_5
        '
        Me._OpLow_5.BackColor = System.Drawing.SystemColors.Control
        Me._OpLow_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpLow_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpLow.SetIndex(Me._OpLow_5, CType(5, Short))
        Me._OpLow_5.Location = New System.Drawing.Point(144, 16)
        Me._OpLow_5.Name = "_OpLow_5"
        Me._OpLow_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpLow_5.Size = New System.Drawing.Size(17, 18)
        Me._OpLow_5.TabIndex = 1
        Me._OpLow_5.UseVisualStyleBackColor = False
        '
        '_OpHigh_5
        '
        Me._OpHigh_5.BackColor = System.Drawing.SystemColors.Control
        Me._OpHigh_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpHigh_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpHigh.SetIndex(Me._OpHigh_5, CType(5, Short))
        Me._OpHigh_5.Location = New System.Drawing.Point(48, 16)
        Me._OpHigh_5.Name = "_OpHigh_5"
        Me._OpHigh_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpHigh_5.Size = New System.Drawing.Size(17, 18)
        Me._OpHigh_5.TabIndex = 0
        Me._OpHigh_5.UseVisualStyleBackColor = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me._OpRoller_4)
        Me.Frame5.Controls.Add(Me._OpPen_4)
        Me.Frame5.Controls.Add(Me._OpCut_4)
        Me.Frame5.Controls.Add(Me._OpLow_4)
        Me.Frame5.Controls.Add(Me._OpHigh_4)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(96, 240)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(471, 41)
        Me.Frame5.TabIndex = 10
        Me.Frame5.TabStop = False
        '
        '_OpRoller_4
        '
        Me._OpRoller_4.BackColor = System.Drawing.SystemColors.Control
        Me._OpRoller_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpRoller_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpRoller.SetIndex(Me._OpRoller_4, CType(4, Short))
        Me._OpRoller_4.Location = New System.Drawing.Point(416, 16)
        Me._OpRoller_4.Name = "_OpRoller_4"
        Me._OpRoller_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpRoller_4.Size = New System.Drawing.Size(17, 18)
        Me._OpRoller_4.TabIndex = 4
        Me._OpRoller_4.TabStop = True
        Me._OpRoller_4.UseVisualStyleBackColor = False
        '
        '_OpPen_4
        '
        Me._OpPen_4.BackColor = System.Drawing.SystemColors.Control
        Me._OpPen_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpPen_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpPen.SetIndex(Me._OpPen_4, CType(4, Short))
        Me._OpPen_4.Location = New System.Drawing.Point(336, 16)
        Me._OpPen_4.Name = "_OpPen_4"
        Me._OpPen_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpPen_4.Size = New System.Drawing.Size(17, 18)
        Me._OpPen_4.TabIndex = 3
        Me._OpPen_4.UseVisualStyleBackColor = False
        '
        '_OpCut_4
        '
        Me._OpCut_4.BackColor = System.Drawing.SystemColors.Control
        Me._OpCut_4.Checked = True
        Me._OpCut_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpCut_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpCut.SetIndex(Me._OpCut_4, CType(4, Short))
        Me._OpCut_4.Location = New System.Drawing.Point(240, 16)
        Me._OpCut_4.Name = "_OpCut_4"
        Me._OpCut_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpCut_4.Size = New System.Drawing.Size(17, 18)
        Me._OpCut_4.TabIndex = 2
        Me._OpCut_4.TabStop = True
        Me._OpCut_4.UseVisualStyleBackColor = False
        '
        '_OpLow_4
        '
        Me._OpLow_4.BackColor = System.Drawing.SystemColors.Control
        Me._OpLow_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpLow_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpLow.SetIndex(Me._OpLow_4, CType(4, Short))
        Me._OpLow_4.Location = New System.Drawing.Point(144, 16)
        Me._OpLow_4.Name = "_OpLow_4"
        Me._OpLow_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpLow_4.Size = New System.Drawing.Size(17, 18)
        Me._OpLow_4.TabIndex = 1
        Me._OpLow_4.UseVisualStyleBackColor = False
        '
        '_OpHigh_4
        '
        Me._OpHigh_4.BackColor = System.Drawing.SystemColors.Control
        Me._OpHigh_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpHigh_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpHigh.SetIndex(Me._OpHigh_4, CType(4, Short))
        Me._OpHigh_4.Location = New System.Drawing.Point(48, 16)
        Me._OpHigh_4.Name = "_OpHigh_4"
        Me._OpHigh_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpHigh_4.Size = New System.Drawing.Size(17, 18)
        Me._OpHigh_4.TabIndex = 0
        Me._OpHigh_4.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me._OpRoller_3)
        Me.Frame4.Controls.Add(Me._OpPen_3)
        Me.Frame4.Controls.Add(Me._OpCut_3)
        Me.Frame4.Controls.Add(Me._OpLow_3)
        Me.Frame4.Controls.Add(Me._OpHigh_3)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(96, 192)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(471, 41)
        Me.Frame4.TabIndex = 9
        Me.Frame4.TabStop = False
        '
        '_OpRoller_3
        '
        Me._OpRoller_3.BackColor = System.Drawing.SystemColors.Control
        Me._OpRoller_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpRoller_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpRoller.SetIndex(Me._OpRoller_3, CType(3, Short))
        Me._OpRoller_3.Location = New System.Drawing.Point(416, 16)
        Me._OpRoller_3.Name = "_OpRoller_3"
        Me._OpRoller_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpRoller_3.Size = New System.Drawing.Size(17, 18)
        Me._OpRoller_3.TabIndex = 4
        Me._OpRoller_3.TabStop = True
        Me._OpRoller_3.UseVisualStyleBackColor = False
        '
        '_OpPen_3
        '
        Me._OpPen_3.BackColor = System.Drawing.SystemColors.Control
        Me._OpPen_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpPen_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpPen.SetIndex(Me._OpPen_3, CType(3, Short))
        Me._OpPen_3.Location = New System.Drawing.Point(336, 16)
        Me._OpPen_3.Name = "_OpPen_3"
        Me._OpPen_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpPen_3.Size = New System.Drawing.Size(17, 18)
        Me._OpPen_3.TabIndex = 3
        Me._OpPen_3.UseVisualStyleBackColor = False
        '
        '_OpCut_3
        '
        Me._OpCut_3.BackColor = System.Drawing.SystemColors.Control
        Me._OpCut_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpCut_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpCut.SetIndex(Me._OpCut_3, CType(3, Short))
        Me._OpCut_3.Location = New System.Drawing.Point(240, 16)
        Me._OpCut_3.Name = "_OpCut_3"
        Me._OpCut_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpCut_3.Size = New System.Drawing.Size(17, 18)
        Me._OpCut_3.TabIndex = 2
        Me._OpCut_3.UseVisualStyleBackColor = False
        '
        '_OpLow_3
        '
        Me._OpLow_3.BackColor = System.Drawing.SystemColors.Control
        Me._OpLow_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpLow_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpLow.SetIndex(Me._OpLow_3, CType(3, Short))
        Me._OpLow_3.Location = New System.Drawing.Point(144, 16)
        Me._OpLow_3.Name = "_OpLow_3"
        Me._OpLow_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpLow_3.Size = New System.Drawing.Size(17, 18)
        Me._OpLow_3.TabIndex = 1
        Me._OpLow_3.UseVisualStyleBackColor = False
        '
        '_OpHigh_3
        '
        Me._OpHigh_3.BackColor = System.Drawing.SystemColors.Control
        Me._OpHigh_3.Checked = True
        Me._OpHigh_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpHigh_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpHigh.SetIndex(Me._OpHigh_3, CType(3, Short))
        Me._OpHigh_3.Location = New System.Drawing.Point(48, 16)
        Me._OpHigh_3.Name = "_OpHigh_3"
        Me._OpHigh_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpHigh_3.Size = New System.Drawing.Size(17, 18)
        Me._OpHigh_3.TabIndex = 0
        Me._OpHigh_3.TabStop = True
        Me._OpHigh_3.UseVisualStyleBackColor = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me._OpRoller_2)
        Me.Frame3.Controls.Add(Me._OpPen_2)
        Me.Frame3.Controls.Add(Me._OpCut_2)
        Me.Frame3.Controls.Add(Me._OpLow_2)
        Me.Frame3.Controls.Add(Me._OpHigh_2)
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(96, 144)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(471, 41)
        Me.Frame3.TabIndex = 8
        Me.Frame3.TabStop = False
        '
        '_OpRoller_2
        '
        Me._OpRoller_2.BackColor = System.Drawing.SystemColors.Control
        Me._OpRoller_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpRoller_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpRoller.SetIndex(Me._OpRoller_2, CType(2, Short))
        Me._OpRoller_2.Location = New System.Drawing.Point(416, 16)
        Me._OpRoller_2.Name = "_OpRoller_2"
        Me._OpRoller_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpRoller_2.Size = New System.Drawing.Size(17, 18)
        Me._OpRoller_2.TabIndex = 4
        Me._OpRoller_2.TabStop = True
        Me._OpRoller_2.UseVisualStyleBackColor = False
        '
        '_OpPen_2
        '
        Me._OpPen_2.BackColor = System.Drawing.SystemColors.Control
        Me._OpPen_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpPen_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpPen.SetIndex(Me._OpPen_2, CType(2, Short))
        Me._OpPen_2.Location = New System.Drawing.Point(336, 16)
        Me._OpPen_2.Name = "_OpPen_2"
        Me._OpPen_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpPen_2.Size = New System.Drawing.Size(17, 18)
        Me._OpPen_2.TabIndex = 3
        Me._OpPen_2.UseVisualStyleBackColor = False
        '
        '_OpCut_2
        '
        Me._OpCut_2.BackColor = System.Drawing.SystemColors.Control
        Me._OpCut_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpCut_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpCut.SetIndex(Me._OpCut_2, CType(2, Short))
        Me._OpCut_2.Location = New System.Drawing.Point(240, 16)
        Me._OpCut_2.Name = "_OpCut_2"
        Me._OpCut_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpCut_2.Size = New System.Drawing.Size(17, 18)
        Me._OpCut_2.TabIndex = 2
        Me._OpCut_2.UseVisualStyleBackColor = False
        '
        '_OpLow_2
        '
        Me._OpLow_2.BackColor = System.Drawing.SystemColors.Control
        Me._OpLow_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpLow_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpLow.SetIndex(Me._OpLow_2, CType(2, Short))
        Me._OpLow_2.Location = New System.Drawing.Point(144, 16)
        Me._OpLow_2.Name = "_OpLow_2"
        Me._OpLow_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpLow_2.Size = New System.Drawing.Size(17, 18)
        Me._OpLow_2.TabIndex = 1
        Me._OpLow_2.UseVisualStyleBackColor = False
        '
        '_OpHigh_2
        '
        Me._OpHigh_2.BackColor = System.Drawing.SystemColors.Control
        Me._OpHigh_2.Checked = True
        Me._OpHigh_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpHigh_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpHigh.SetIndex(Me._OpHigh_2, CType(2, Short))
        Me._OpHigh_2.Location = New System.Drawing.Point(48, 16)
        Me._OpHigh_2.Name = "_OpHigh_2"
        Me._OpHigh_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpHigh_2.Size = New System.Drawing.Size(17, 18)
        Me._OpHigh_2.TabIndex = 0
        Me._OpHigh_2.TabStop = True
        Me._OpHigh_2.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._OpRoller_1)
        Me.Frame2.Controls.Add(Me._OpPen_1)
        Me.Frame2.Controls.Add(Me._OpCut_1)
        Me.Frame2.Controls.Add(Me._OpLow_1)
        Me.Frame2.Controls.Add(Me._OpHigh_1)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(96, 96)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(471, 41)
        Me.Frame2.TabIndex = 7
        Me.Frame2.TabStop = False
        '
        '_OpRoller_1
        '
        Me._OpRoller_1.BackColor = System.Drawing.SystemColors.Control
        Me._OpRoller_1.Checked = True
        Me._OpRoller_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpRoller_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpRoller.SetIndex(Me._OpRoller_1, CType(1, Short))
        Me._OpRoller_1.Location = New System.Drawing.Point(416, 16)
        Me._OpRoller_1.Name = "_OpRoller_1"
        Me._OpRoller_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpRoller_1.Size = New System.Drawing.Size(17, 18)
        Me._OpRoller_1.TabIndex = 4
        Me._OpRoller_1.TabStop = True
        Me._OpRoller_1.UseVisualStyleBackColor = False
        '
        '_OpPen_1
        '
        Me._OpPen_1.BackColor = System.Drawing.SystemColors.Control
        Me._OpPen_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpPen_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpPen.SetIndex(Me._OpPen_1, CType(1, Short))
        Me._OpPen_1.Location = New System.Drawing.Point(336, 16)
        Me._OpPen_1.Name = "_OpPen_1"
        Me._OpPen_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpPen_1.Size = New System.Drawing.Size(17, 18)
        Me._OpPen_1.TabIndex = 3
        Me._OpPen_1.UseVisualStyleBackColor = False
        '
        '_OpCut_1
        '
        Me._OpCut_1.BackColor = System.Drawing.SystemColors.Control
        Me._OpCut_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpCut_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpCut.SetIndex(Me._OpCut_1, CType(1, Short))
        Me._OpCut_1.Location = New System.Drawing.Point(240, 16)
        Me._OpCut_1.Name = "_OpCut_1"
        Me._OpCut_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpCut_1.Size = New System.Drawing.Size(17, 18)
        Me._OpCut_1.TabIndex = 2
        Me._OpCut_1.UseVisualStyleBackColor = False
        '
        '_OpLow_1
        '
        Me._OpLow_1.BackColor = System.Drawing.SystemColors.Control
        Me._OpLow_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpLow_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpLow.SetIndex(Me._OpLow_1, CType(1, Short))
        Me._OpLow_1.Location = New System.Drawing.Point(144, 16)
        Me._OpLow_1.Name = "_OpLow_1"
        Me._OpLow_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpLow_1.Size = New System.Drawing.Size(17, 18)
        Me._OpLow_1.TabIndex = 1
        Me._OpLow_1.UseVisualStyleBackColor = False
        '
        '_OpHigh_1
        '
        Me._OpHigh_1.BackColor = System.Drawing.SystemColors.Control
        Me._OpHigh_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpHigh_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpHigh.SetIndex(Me._OpHigh_1, CType(1, Short))
        Me._OpHigh_1.Location = New System.Drawing.Point(48, 16)
        Me._OpHigh_1.Name = "_OpHigh_1"
        Me._OpHigh_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpHigh_1.Size = New System.Drawing.Size(17, 18)
        Me._OpHigh_1.TabIndex = 0
        Me._OpHigh_1.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._OpRoller_0)
        Me.Frame1.Controls.Add(Me._OpHigh_0)
        Me.Frame1.Controls.Add(Me._OpLow_0)
        Me.Frame1.Controls.Add(Me._OpCut_0)
        Me.Frame1.Controls.Add(Me._OpPen_0)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(96, 48)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(471, 41)
        Me.Frame1.TabIndex = 6
        Me.Frame1.TabStop = False
        '
        '_OpRoller_0
        '
        Me._OpRoller_0.BackColor = System.Drawing.SystemColors.Control
        Me._OpRoller_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpRoller_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpRoller.SetIndex(Me._OpRoller_0, CType(0, Short))
        Me._OpRoller_0.Location = New System.Drawing.Point(416, 16)
        Me._OpRoller_0.Name = "_OpRoller_0"
        Me._OpRoller_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpRoller_0.Size = New System.Drawing.Size(17, 18)
        Me._OpRoller_0.TabIndex = 4
        Me._OpRoller_0.TabStop = True
        Me._OpRoller_0.UseVisualStyleBackColor = False
        '
        '_OpHigh_0
        '
        Me._OpHigh_0.BackColor = System.Drawing.SystemColors.Control
        Me._OpHigh_0.Checked = True
        Me._OpHigh_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpHigh_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpHigh.SetIndex(Me._OpHigh_0, CType(0, Short))
        Me._OpHigh_0.Location = New System.Drawing.Point(48, 16)
        Me._OpHigh_0.Name = "_OpHigh_0"
        Me._OpHigh_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpHigh_0.Size = New System.Drawing.Size(17, 18)
        Me._OpHigh_0.TabIndex = 0
        Me._OpHigh_0.TabStop = True
        Me._OpHigh_0.UseVisualStyleBackColor = False
        '
        '_OpLow_0
        '
        Me._OpLow_0.BackColor = System.Drawing.SystemColors.Control
        Me._OpLow_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpLow_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpLow.SetIndex(Me._OpLow_0, CType(0, Short))
        Me._OpLow_0.Location = New System.Drawing.Point(144, 16)
        Me._OpLow_0.Name = "_OpLow_0"
        Me._OpLow_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpLow_0.Size = New System.Drawing.Size(17, 18)
        Me._OpLow_0.TabIndex = 1
        Me._OpLow_0.UseVisualStyleBackColor = False
        '
        '_OpCut_0
        '
        Me._OpCut_0.BackColor = System.Drawing.SystemColors.Control
        Me._OpCut_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpCut_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpCut.SetIndex(Me._OpCut_0, CType(0, Short))
        Me._OpCut_0.Location = New System.Drawing.Point(240, 16)
        Me._OpCut_0.Name = "_OpCut_0"
        Me._OpCut_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpCut_0.Size = New System.Drawing.Size(17, 18)
        Me._OpCut_0.TabIndex = 2
        Me._OpCut_0.UseVisualStyleBackColor = False
        '
        '_OpPen_0
        '
        Me._OpPen_0.BackColor = System.Drawing.SystemColors.Control
        Me._OpPen_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._OpPen_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OpPen.SetIndex(Me._OpPen_0, CType(0, Short))
        Me._OpPen_0.Location = New System.Drawing.Point(336, 16)
        Me._OpPen_0.Name = "_OpPen_0"
        Me._OpPen_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._OpPen_0.Size = New System.Drawing.Size(17, 18)
        Me._OpPen_0.TabIndex = 3
        Me._OpPen_0.UseVisualStyleBackColor = False
        '
        'CancelBtn
        '
        Me.CancelBtn.BackColor = System.Drawing.SystemColors.Control
        Me.CancelBtn.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelBtn.Location = New System.Drawing.Point(400, 416)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelBtn.Size = New System.Drawing.Size(113, 49)
        Me.CancelBtn.TabIndex = 5
        Me.CancelBtn.Text = "キャンセル"
        Me.CancelBtn.UseVisualStyleBackColor = False
        '
        'OKBtn
        '
        Me.OKBtn.BackColor = System.Drawing.SystemColors.Control
        Me.OKBtn.Cursor = System.Windows.Forms.Cursors.Default
        Me.OKBtn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OKBtn.Location = New System.Drawing.Point(192, 416)
        Me.OKBtn.Name = "OKBtn"
        Me.OKBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OKBtn.Size = New System.Drawing.Size(113, 49)
        Me.OKBtn.TabIndex = 4
        Me.OKBtn.Text = "OK"
        Me.OKBtn.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(485, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(70, 37)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "ローラー"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(676, 328)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(23, 12)
        Me.Label19.TabIndex = 30
        Me.Label19.Text = "mm"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(676, 244)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(23, 12)
        Me.Label18.TabIndex = 28
        Me.Label18.Text = "mm"
        '
        'LowLenName
        '
        Me.LowLenName.BackColor = System.Drawing.SystemColors.Control
        Me.LowLenName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LowLenName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LowLenName.Location = New System.Drawing.Point(576, 276)
        Me.LowLenName.Name = "LowLenName"
        Me.LowLenName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LowLenName.Size = New System.Drawing.Size(128, 34)
        Me.LowLenName.TabIndex = 29
        Me.LowLenName.Text = "低圧けがき量"
        '
        'HighLenName
        '
        Me.HighLenName.BackColor = System.Drawing.SystemColors.Control
        Me.HighLenName.Cursor = System.Windows.Forms.Cursors.Default
        Me.HighLenName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HighLenName.Location = New System.Drawing.Point(576, 196)
        Me.HighLenName.Name = "HighLenName"
        Me.HighLenName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HighLenName.Size = New System.Drawing.Size(131, 34)
        Me.HighLenName.TabIndex = 27
        Me.HighLenName.Text = "高圧けがき量"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(676, 168)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(23, 12)
        Me.Label15.TabIndex = 26
        Me.Label15.Text = "mm"
        '
        'LowLimName
        '
        Me.LowLimName.BackColor = System.Drawing.SystemColors.Control
        Me.LowLimName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LowLimName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LowLimName.Location = New System.Drawing.Point(576, 120)
        Me.LowLimName.Name = "LowLimName"
        Me.LowLimName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LowLimName.Size = New System.Drawing.Size(136, 34)
        Me.LowLimName.TabIndex = 25
        Me.LowLimName.Text = "低圧刃出し限度"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(676, 88)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(23, 12)
        Me.Label13.TabIndex = 24
        Me.Label13.Text = "mm"
        '
        'HighLimName
        '
        Me.HighLimName.BackColor = System.Drawing.SystemColors.Control
        Me.HighLimName.Cursor = System.Windows.Forms.Cursors.Default
        Me.HighLimName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HighLimName.Location = New System.Drawing.Point(576, 40)
        Me.HighLimName.Name = "HighLimName"
        Me.HighLimName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HighLimName.Size = New System.Drawing.Size(136, 33)
        Me.HighLimName.TabIndex = 23
        Me.HighLimName.Text = "高圧刃出し限度"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(48, 304)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(11, 12)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "6"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(48, 256)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(11, 12)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "5"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(48, 208)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(11, 12)
        Me.Label9.TabIndex = 20
        Me.Label9.Text = "4"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(48, 160)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(11, 12)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "3"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(48, 112)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(11, 12)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "2"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(48, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(11, 12)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(427, 8)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(24, 12)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "ペン"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(312, 8)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(63, 12)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "偏芯カッター"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LowName
        '
        Me.LowName.BackColor = System.Drawing.SystemColors.Control
        Me.LowName.Cursor = System.Windows.Forms.Cursors.Default
        Me.LowName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LowName.Location = New System.Drawing.Point(207, 8)
        Me.LowName.Name = "LowName"
        Me.LowName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LowName.Size = New System.Drawing.Size(80, 41)
        Me.LowName.TabIndex = 14
        Me.LowName.Text = "低圧ヘッド"
        Me.LowName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'HighName
        '
        Me.HighName.BackColor = System.Drawing.SystemColors.Control
        Me.HighName.Cursor = System.Windows.Forms.Cursors.Default
        Me.HighName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HighName.Location = New System.Drawing.Point(112, 8)
        Me.HighName.Name = "HighName"
        Me.HighName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HighName.Size = New System.Drawing.Size(80, 41)
        Me.HighName.TabIndex = 13
        Me.HighName.Text = "高圧ヘッド"
        Me.HighName.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(26, 8)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(58, 12)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "ツール番号"
        '
        'ToolSet
        '
        Me.AcceptButton = Me.OKBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(719, 492)
        Me.ControlBox = False
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me.LowLength)
        Me.Controls.Add(Me.HighLength)
        Me.Controls.Add(Me.LowLim)
        Me.Controls.Add(Me.HighLim)
        Me.Controls.Add(Me.Frame6)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.CancelBtn)
        Me.Controls.Add(Me.OKBtn)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.LowLenName)
        Me.Controls.Add(Me.HighLenName)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.LowLimName)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.HighLimName)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.LowName)
        Me.Controls.Add(Me.HighName)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(102, 116)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ToolSet"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ツール設定"
        Me.Frame7.ResumeLayout(False)
        Me.Frame7.PerformLayout()
        Me.Frame6.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        CType(Me.OpCut, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OpHigh, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OpLow, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OpPen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OpRoller, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

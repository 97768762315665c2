<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class fhview
#Region "Windows フォーム デザイナで生成されたコード "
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
			If Not ShapeContainer1 Is Nothing Then
                Dim iForm As Integer
                For iForm = ShapeContainer1.Shapes.Count - 1 To 0 Step -1
                    ShapeContainer1.Shapes.Item(iForm).Dispose()
                Next
                ShapeContainer1.Shapes.Dispose()
            End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Dir1 As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
	Public WithEvents Drive1 As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents File1 As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
	Public WithEvents Combo1 As System.Windows.Forms.ComboBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents vbox As System.Windows.Forms.PictureBox
    Public WithEvents Picture1 As System.Windows.Forms.Panel
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents Auto_Renamed As System.Windows.Forms.CheckBox
    Public WithEvents taniMM3 As System.Windows.Forms.RadioButton
    Public WithEvents taniInchi3 As System.Windows.Forms.RadioButton
    Public WithEvents DXF_tani As System.Windows.Forms.GroupBox
	Public WithEvents _CatchPoint_4 As System.Windows.Forms.RadioButton
	Public WithEvents _CatchPoint_3 As System.Windows.Forms.RadioButton
	Public WithEvents _CatchPoint_2 As System.Windows.Forms.RadioButton
	Public WithEvents _CatchPoint_1 As System.Windows.Forms.RadioButton
	Public WithEvents _CatchPoint_0 As System.Windows.Forms.RadioButton
	Public WithEvents Shape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Picture2 As System.Windows.Forms.Panel
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents CatchPoint As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.Shape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.SSTab1 = New System.Windows.Forms.TabControl
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.Dir1 = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox
        Me.Drive1 = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.File1 = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
        Me.Combo1 = New System.Windows.Forms.ComboBox
        Me.Command1 = New System.Windows.Forms.Button
        Me.Command2 = New System.Windows.Forms.Button
        Me.vbox = New System.Windows.Forms.PictureBox
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage
        Me.Picture2 = New System.Windows.Forms.Panel
        Me.Auto_Renamed = New System.Windows.Forms.CheckBox
        Me.DXF_tani = New System.Windows.Forms.GroupBox
        Me.taniMM3 = New System.Windows.Forms.RadioButton
        Me.taniInchi3 = New System.Windows.Forms.RadioButton
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me._CatchPoint_4 = New System.Windows.Forms.RadioButton
        Me._CatchPoint_3 = New System.Windows.Forms.RadioButton
        Me._CatchPoint_2 = New System.Windows.Forms.RadioButton
        Me._CatchPoint_1 = New System.Windows.Forms.RadioButton
        Me._CatchPoint_0 = New System.Windows.Forms.RadioButton
        Me.CatchPoint = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.Picture1.SuspendLayout()
        CType(Me.vbox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.Picture2.SuspendLayout()
        Me.DXF_tani.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.CatchPoint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Enabled = False
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 12)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Shape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(281, 136)
        Me.ShapeContainer1.TabIndex = 5
        Me.ShapeContainer1.TabStop = False
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.SystemColors.Window
        Me.Shape1.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Shape1.Enabled = False
        Me.Shape1.FillColor = System.Drawing.Color.Black
        Me.Shape1.Location = New System.Drawing.Point(88, 29)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(113, 85)
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(7, 0)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(561, 309)
        Me.SSTab1.TabIndex = 0
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.Picture1)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(553, 283)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "HPGL読み込み"
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.Controls.Add(Me.Dir1)
        Me.Picture1.Controls.Add(Me.Drive1)
        Me.Picture1.Controls.Add(Me.Text1)
        Me.Picture1.Controls.Add(Me.File1)
        Me.Picture1.Controls.Add(Me.Combo1)
        Me.Picture1.Controls.Add(Me.Command1)
        Me.Picture1.Controls.Add(Me.Command2)
        Me.Picture1.Controls.Add(Me.vbox)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture1.Location = New System.Drawing.Point(4, 0)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(547, 281)
        Me.Picture1.TabIndex = 0
        Me.Picture1.TabStop = True
        '
        'Dir1
        '
        Me.Dir1.BackColor = System.Drawing.SystemColors.Window
        Me.Dir1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dir1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Dir1.FormattingEnabled = True
        Me.Dir1.IntegralHeight = False
        Me.Dir1.Location = New System.Drawing.Point(0, 49)
        Me.Dir1.Name = "Dir1"
        Me.Dir1.Size = New System.Drawing.Size(184, 186)
        Me.Dir1.TabIndex = 4
        '
        'Drive1
        '
        Me.Drive1.BackColor = System.Drawing.SystemColors.Window
        Me.Drive1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Drive1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Drive1.FormattingEnabled = True
        Me.Drive1.Location = New System.Drawing.Point(0, 15)
        Me.Drive1.Name = "Drive1"
        Me.Drive1.Size = New System.Drawing.Size(185, 20)
        Me.Drive1.TabIndex = 1
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(192, 14)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.ReadOnly = True
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(347, 19)
        Me.Text1.TabIndex = 2
        Me.Text1.TabStop = False
        '
        'File1
        '
        Me.File1.BackColor = System.Drawing.SystemColors.Window
        Me.File1.Cursor = System.Windows.Forms.Cursors.Default
        Me.File1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.File1.FormattingEnabled = True
        Me.File1.Location = New System.Drawing.Point(192, 48)
        Me.File1.Name = "File1"
        Me.File1.Pattern = "*.hp_gl*"
        Me.File1.Size = New System.Drawing.Size(176, 184)
        Me.File1.TabIndex = 3
        '
        'Combo1
        '
        Me.Combo1.BackColor = System.Drawing.SystemColors.Window
        Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Combo1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Combo1.Location = New System.Drawing.Point(0, 240)
        Me.Combo1.Name = "Combo1"
        Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Combo1.Size = New System.Drawing.Size(201, 20)
        Me.Combo1.TabIndex = 0
        Me.Combo1.TabStop = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(312, 248)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(113, 33)
        Me.Command1.TabIndex = 5
        Me.Command1.Text = "開く"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(440, 248)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(107, 33)
        Me.Command2.TabIndex = 6
        Me.Command2.Text = "キャンセル"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'vbox
        '
        Me.vbox.BackColor = System.Drawing.Color.White
        Me.vbox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.vbox.Cursor = System.Windows.Forms.Cursors.Default
        Me.vbox.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.vbox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.vbox.Location = New System.Drawing.Point(371, 48)
        Me.vbox.Name = "vbox"
        Me.vbox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.vbox.Size = New System.Drawing.Size(176, 185)
        Me.vbox.TabStop = False
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Controls.Add(Me.Picture2)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(553, 283)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "オプション"
        '
        'Picture2
        '
        Me.Picture2.BackColor = System.Drawing.SystemColors.Control
        Me.Picture2.Controls.Add(Me.Auto_Renamed)
        Me.Picture2.Controls.Add(Me.DXF_tani)
        Me.Picture2.Controls.Add(Me.Frame1)
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Picture2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture2.Location = New System.Drawing.Point(35, 25)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(486, 232)
        Me.Picture2.TabIndex = 0
        Me.Picture2.TabStop = True
        '
        'Auto_Renamed
        '
        Me.Auto_Renamed.BackColor = System.Drawing.SystemColors.Control
        Me.Auto_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.Auto_Renamed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Auto_Renamed.Location = New System.Drawing.Point(328, 136)
        Me.Auto_Renamed.Name = "Auto_Renamed"
        Me.Auto_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Auto_Renamed.Size = New System.Drawing.Size(129, 25)
        Me.Auto_Renamed.TabIndex = 2
        Me.Auto_Renamed.TabStop = False
        Me.Auto_Renamed.Text = "自動グループ"
        Me.Auto_Renamed.UseVisualStyleBackColor = False
        '
        'DXF_tani
        '
        Me.DXF_tani.BackColor = System.Drawing.SystemColors.Control
        Me.DXF_tani.Controls.Add(Me.taniMM3)
        Me.DXF_tani.Controls.Add(Me.taniInchi3)
        Me.DXF_tani.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DXF_tani.Location = New System.Drawing.Point(328, 24)
        Me.DXF_tani.Name = "DXF_tani"
        Me.DXF_tani.Padding = New System.Windows.Forms.Padding(0)
        Me.DXF_tani.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DXF_tani.Size = New System.Drawing.Size(129, 71)
        Me.DXF_tani.TabIndex = 1
        Me.DXF_tani.TabStop = False
        Me.DXF_tani.Text = "ステップサイズ"
        '
        'taniMM3
        '
        Me.taniMM3.BackColor = System.Drawing.SystemColors.Control
        Me.taniMM3.Checked = True
        Me.taniMM3.Cursor = System.Windows.Forms.Cursors.Default
        Me.taniMM3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.taniMM3.Location = New System.Drawing.Point(8, 21)
        Me.taniMM3.Name = "taniMM3"
        Me.taniMM3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.taniMM3.Size = New System.Drawing.Size(64, 18)
        Me.taniMM3.TabIndex = 1
        Me.taniMM3.TabStop = True
        Me.taniMM3.Text = "0.025"
        Me.taniMM3.UseVisualStyleBackColor = False
        '
        'taniInchi3
        '
        Me.taniInchi3.BackColor = System.Drawing.SystemColors.Control
        Me.taniInchi3.Cursor = System.Windows.Forms.Cursors.Default
        Me.taniInchi3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.taniInchi3.Location = New System.Drawing.Point(8, 42)
        Me.taniInchi3.Name = "taniInchi3"
        Me.taniInchi3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.taniInchi3.Size = New System.Drawing.Size(99, 18)
        Me.taniInchi3.TabIndex = 0
        Me.taniInchi3.Text = "0.01"
        Me.taniInchi3.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._CatchPoint_4)
        Me.Frame1.Controls.Add(Me._CatchPoint_3)
        Me.Frame1.Controls.Add(Me._CatchPoint_2)
        Me.Frame1.Controls.Add(Me._CatchPoint_1)
        Me.Frame1.Controls.Add(Me._CatchPoint_0)
        Me.Frame1.Controls.Add(Me.ShapeContainer1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(16, 21)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(281, 148)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "HPGL読み込み時のキャッチポイント"
        '
        '_CatchPoint_4
        '
        Me._CatchPoint_4.BackColor = System.Drawing.SystemColors.Control
        Me._CatchPoint_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._CatchPoint_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CatchPoint.SetIndex(Me._CatchPoint_4, CType(4, Short))
        Me._CatchPoint_4.Location = New System.Drawing.Point(136, 77)
        Me._CatchPoint_4.Name = "_CatchPoint_4"
        Me._CatchPoint_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CatchPoint_4.Size = New System.Drawing.Size(15, 15)
        Me._CatchPoint_4.TabIndex = 4
        Me._CatchPoint_4.UseVisualStyleBackColor = False
        '
        '_CatchPoint_3
        '
        Me._CatchPoint_3.BackColor = System.Drawing.SystemColors.Control
        Me._CatchPoint_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._CatchPoint_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CatchPoint.SetIndex(Me._CatchPoint_3, CType(3, Short))
        Me._CatchPoint_3.Location = New System.Drawing.Point(192, 119)
        Me._CatchPoint_3.Name = "_CatchPoint_3"
        Me._CatchPoint_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CatchPoint_3.Size = New System.Drawing.Size(15, 15)
        Me._CatchPoint_3.TabIndex = 3
        Me._CatchPoint_3.UseVisualStyleBackColor = False
        '
        '_CatchPoint_2
        '
        Me._CatchPoint_2.BackColor = System.Drawing.SystemColors.Control
        Me._CatchPoint_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._CatchPoint_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CatchPoint.SetIndex(Me._CatchPoint_2, CType(2, Short))
        Me._CatchPoint_2.Location = New System.Drawing.Point(192, 35)
        Me._CatchPoint_2.Name = "_CatchPoint_2"
        Me._CatchPoint_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CatchPoint_2.Size = New System.Drawing.Size(15, 15)
        Me._CatchPoint_2.TabIndex = 2
        Me._CatchPoint_2.UseVisualStyleBackColor = False
        '
        '_CatchPoint_1
        '
        Me._CatchPoint_1.BackColor = System.Drawing.SystemColors.Control
        Me._CatchPoint_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._CatchPoint_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CatchPoint.SetIndex(Me._CatchPoint_1, CType(1, Short))
        Me._CatchPoint_1.Location = New System.Drawing.Point(80, 35)
        Me._CatchPoint_1.Name = "_CatchPoint_1"
        Me._CatchPoint_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CatchPoint_1.Size = New System.Drawing.Size(15, 15)
        Me._CatchPoint_1.TabIndex = 1
        Me._CatchPoint_1.UseVisualStyleBackColor = False
        '
        '_CatchPoint_0
        '
        Me._CatchPoint_0.BackColor = System.Drawing.SystemColors.Control
        Me._CatchPoint_0.Checked = True
        Me._CatchPoint_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._CatchPoint_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CatchPoint.SetIndex(Me._CatchPoint_0, CType(0, Short))
        Me._CatchPoint_0.Location = New System.Drawing.Point(80, 119)
        Me._CatchPoint_0.Name = "_CatchPoint_0"
        Me._CatchPoint_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CatchPoint_0.Size = New System.Drawing.Size(15, 15)
        Me._CatchPoint_0.TabIndex = 0
        Me._CatchPoint_0.TabStop = True
        Me._CatchPoint_0.UseVisualStyleBackColor = False
        '
        'fhview
        '
        Me.AcceptButton = Me.Command1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.Command2
        Me.ClientSize = New System.Drawing.Size(575, 312)
        Me.ControlBox = False
        Me.Controls.Add(Me.SSTab1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(146, 121)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fhview"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "HPGL読み込み"
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.Picture1.ResumeLayout(False)
        Me.Picture1.PerformLayout()
        CType(Me.vbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.Picture2.ResumeLayout(False)
        Me.DXF_tani.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        CType(Me.CatchPoint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class

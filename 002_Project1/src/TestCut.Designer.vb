<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TestCut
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
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public WithEvents ScaleBtn As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    Public WithEvents Command4 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public WithEvents List7 As System.Windows.Forms.ListBox
	Public WithEvents List6 As System.Windows.Forms.ListBox
	Public WithEvents List5 As System.Windows.Forms.ListBox
	Public WithEvents List4 As System.Windows.Forms.ListBox
	Public WithEvents List3 As System.Windows.Forms.ListBox
	Public WithEvents List2 As System.Windows.Forms.ListBox
	Public WithEvents List1 As System.Windows.Forms.ListBox
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	'NOTE: 以下のプロシージャは Windows フォーム デザイナで必要です
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.ScaleBtn = New System.Windows.Forms.Button
		Me.Command4 = New System.Windows.Forms.Button
		Me.Command1 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.Command3 = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.List7 = New System.Windows.Forms.ListBox
		Me.List6 = New System.Windows.Forms.ListBox
		Me.List5 = New System.Windows.Forms.ListBox
		Me.List4 = New System.Windows.Forms.ListBox
		Me.List3 = New System.Windows.Forms.ListBox
		Me.List2 = New System.Windows.Forms.ListBox
		Me.List1 = New System.Windows.Forms.ListBox
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		Me.ScaleBtn.BackColor = System.Drawing.SystemColors.Control
		Me.ScaleBtn.Cursor = System.Windows.Forms.Cursors.Default
		Me.ScaleBtn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ScaleBtn.Location = New System.Drawing.Point(8, 328)
		Me.ScaleBtn.Name = "ScaleBtn"
		Me.ScaleBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ScaleBtn.Size = New System.Drawing.Size(17, 18)
		Me.ScaleBtn.TabIndex = 5
		Me.ScaleBtn.UseVisualStyleBackColor = False
		Me.Command4.BackColor = System.Drawing.SystemColors.Control
		Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.Location = New System.Drawing.Point(232, 320)
		Me.Command4.Name = "Command4"
		Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command4.Size = New System.Drawing.Size(129, 41)
		Me.Command4.TabIndex = 3
		Me.Command4.Text = "１行追加(&A)"
		Me.Command4.UseVisualStyleBackColor = False
		Me.Command4.Visible = False
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(360, 280)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(113, 41)
		Me.Command1.TabIndex = 4
		Me.Command1.Text = "ｷｬﾝｾﾙ(&E)"
		Me.Command1.UseVisualStyleBackColor = False
		Me.Command2.BackColor = System.Drawing.SystemColors.Control
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(120, 280)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(113, 41)
		Me.Command2.TabIndex = 1
		Me.Command2.Text = "実行(&R)"
		Me.Command2.UseVisualStyleBackColor = False
		Me.Command3.BackColor = System.Drawing.SystemColors.Control
		Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command3.Location = New System.Drawing.Point(232, 280)
		Me.Command3.Name = "Command3"
		Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command3.Size = New System.Drawing.Size(129, 41)
		Me.Command3.TabIndex = 2
		Me.Command3.UseVisualStyleBackColor = False
		Me.Command3.Visible = False
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.List7)
		Me.Frame1.Controls.Add(Me.List6)
		Me.Frame1.Controls.Add(Me.List5)
		Me.Frame1.Controls.Add(Me.List4)
		Me.Frame1.Controls.Add(Me.List3)
		Me.Frame1.Controls.Add(Me.List2)
		Me.Frame1.Controls.Add(Me.List1)
		Me.Frame1.Controls.Add(Me.Label7)
		Me.Frame1.Controls.Add(Me.Label6)
		Me.Frame1.Controls.Add(Me.Label5)
		Me.Frame1.Controls.Add(Me.Label4)
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.ForeColor = System.Drawing.Color.Black
		Me.Frame1.Location = New System.Drawing.Point(0, 8)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(617, 249)
		Me.Frame1.TabIndex = 0
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "カット条件"
		Me.List7.BackColor = System.Drawing.SystemColors.Window
		Me.List7.Cursor = System.Windows.Forms.Cursors.Default
		Me.List7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List7.ItemHeight = 12
		Me.List7.Location = New System.Drawing.Point(472, 48)
		Me.List7.Name = "List7"
		Me.List7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List7.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
		Me.List7.Size = New System.Drawing.Size(65, 184)
		Me.List7.TabIndex = 8
		Me.List7.TabStop = False
		Me.List6.BackColor = System.Drawing.SystemColors.Window
		Me.List6.Cursor = System.Windows.Forms.Cursors.Default
		Me.List6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List6.ItemHeight = 12
		Me.List6.Location = New System.Drawing.Point(264, 48)
		Me.List6.Name = "List6"
		Me.List6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List6.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
		Me.List6.Size = New System.Drawing.Size(209, 184)
		Me.List6.TabIndex = 7
		Me.List6.TabStop = False
		Me.List5.BackColor = System.Drawing.SystemColors.Window
		Me.List5.Cursor = System.Windows.Forms.Cursors.Default
		Me.List5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List5.ItemHeight = 12
		Me.List5.Location = New System.Drawing.Point(200, 48)
		Me.List5.Name = "List5"
		Me.List5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List5.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
		Me.List5.Size = New System.Drawing.Size(65, 184)
		Me.List5.TabIndex = 6
		Me.List5.TabStop = False
		Me.List4.BackColor = System.Drawing.SystemColors.Window
		Me.List4.Cursor = System.Windows.Forms.Cursors.Default
		Me.List4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List4.ItemHeight = 12
		Me.List4.Location = New System.Drawing.Point(128, 48)
		Me.List4.Name = "List4"
		Me.List4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List4.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
		Me.List4.Size = New System.Drawing.Size(73, 184)
		Me.List4.TabIndex = 5
		Me.List4.TabStop = False
		Me.List3.BackColor = System.Drawing.SystemColors.Window
		Me.List3.Cursor = System.Windows.Forms.Cursors.Default
		Me.List3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List3.ItemHeight = 12
		Me.List3.Location = New System.Drawing.Point(80, 48)
		Me.List3.Name = "List3"
		Me.List3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List3.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
		Me.List3.Size = New System.Drawing.Size(49, 184)
		Me.List3.TabIndex = 4
		Me.List3.TabStop = False
		Me.List2.BackColor = System.Drawing.SystemColors.Window
		Me.List2.Cursor = System.Windows.Forms.Cursors.Default
        Me.List2.ForeColor = System.Drawing.Color.Black
		Me.List2.ItemHeight = 12
		Me.List2.Location = New System.Drawing.Point(536, 48)
		Me.List2.Name = "List2"
		Me.List2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List2.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
		Me.List2.Size = New System.Drawing.Size(65, 184)
		Me.List2.TabIndex = 1
		Me.List2.TabStop = False
		Me.List1.BackColor = System.Drawing.SystemColors.Window
		Me.List1.Cursor = System.Windows.Forms.Cursors.Default
        Me.List1.ForeColor = System.Drawing.Color.Black
		Me.List1.ItemHeight = 12
		Me.List1.Location = New System.Drawing.Point(16, 48)
		Me.List1.Name = "List1"
		Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List1.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
		Me.List1.Size = New System.Drawing.Size(65, 184)
		Me.List1.TabIndex = 0
		Me.List1.TabStop = False
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(480, 24)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(40, 18)
		Me.Label7.TabIndex = 13
		Me.Label7.Text = "回数"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(336, 24)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(64, 18)
		Me.Label6.TabIndex = 12
		Me.Label6.Text = "刃の種類"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(208, 24)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(48, 18)
		Me.Label5.TabIndex = 11
		Me.Label5.Text = "刃出し"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(136, 24)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(59, 18)
		Me.Label4.TabIndex = 10
		Me.Label4.Text = "ﾂｰﾙ番号"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(80, 24)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(40, 18)
		Me.Label3.TabIndex = 9
		Me.Label3.Text = "速度"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(536, 24)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(56, 18)
		Me.Label2.TabIndex = 3
		Me.Label2.Text = "現在"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(24, 24)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(40, 18)
		Me.Label1.TabIndex = 2
		Me.Label1.Text = "圧力"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.Command1
		Me.ClientSize = New System.Drawing.Size(620, 352)
		Me.ControlBox = False
		Me.Controls.Add(Me.ScaleBtn)
		Me.Controls.Add(Me.Command4)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command3)
		Me.Controls.Add(Me.Frame1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.Color.Black
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(78, 91)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "TestCut"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "試し切り"
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub
#End Region 
End Class

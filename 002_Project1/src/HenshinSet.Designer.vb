<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class HenshinSet
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
	Public WithEvents TestLowBtn As System.Windows.Forms.Button
	Public WithEvents SayuLowText As System.Windows.Forms.TextBox
	Public WithEvents ZengoLowText As System.Windows.Forms.TextBox
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents CancelBtn As System.Windows.Forms.Button
	Public WithEvents OkBtn As System.Windows.Forms.Button
	Public WithEvents TestBtn As System.Windows.Forms.Button
	Public WithEvents ZengoText As System.Windows.Forms.TextBox
	Public WithEvents SayuText As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.TestLowBtn = New System.Windows.Forms.Button()
		Me.SayuLowText = New System.Windows.Forms.TextBox()
		Me.ZengoLowText = New System.Windows.Forms.TextBox()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.CancelBtn = New System.Windows.Forms.Button()
		Me.OkBtn = New System.Windows.Forms.Button()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.TestBtn = New System.Windows.Forms.Button()
		Me.ZengoText = New System.Windows.Forms.TextBox()
		Me.SayuText = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Frame2.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.TestLowBtn)
		Me.Frame2.Controls.Add(Me.SayuLowText)
		Me.Frame2.Controls.Add(Me.ZengoLowText)
		Me.Frame2.Controls.Add(Me.Label13)
		Me.Frame2.Controls.Add(Me.Label12)
		Me.Frame2.Controls.Add(Me.Label11)
		Me.Frame2.Controls.Add(Me.Label10)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(8, 200)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(265, 169)
		Me.Frame2.TabIndex = 3
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "低圧ﾍｯﾄﾞ"
		'
		'TestLowBtn
		'
		Me.TestLowBtn.BackColor = System.Drawing.SystemColors.Control
		Me.TestLowBtn.Cursor = System.Windows.Forms.Cursors.Default
		Me.TestLowBtn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TestLowBtn.Location = New System.Drawing.Point(136, 120)
		Me.TestLowBtn.Name = "TestLowBtn"
		Me.TestLowBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TestLowBtn.Size = New System.Drawing.Size(113, 41)
		Me.TestLowBtn.TabIndex = 2
		Me.TestLowBtn.Text = "テストカット"
		Me.TestLowBtn.UseVisualStyleBackColor = False
		'
		'SayuLowText
		'
		Me.SayuLowText.BackColor = System.Drawing.SystemColors.Window
		Me.SayuLowText.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.SayuLowText.ForeColor = System.Drawing.SystemColors.WindowText
		Me.SayuLowText.Location = New System.Drawing.Point(144, 80)
		Me.SayuLowText.MaxLength = 0
		Me.SayuLowText.Multiline = True
		Me.SayuLowText.Name = "SayuLowText"
		Me.SayuLowText.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SayuLowText.Size = New System.Drawing.Size(73, 27)
		Me.SayuLowText.TabIndex = 1
		Me.SayuLowText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'ZengoLowText
		'
		Me.ZengoLowText.BackColor = System.Drawing.SystemColors.Window
		Me.ZengoLowText.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.ZengoLowText.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ZengoLowText.Location = New System.Drawing.Point(144, 40)
		Me.ZengoLowText.MaxLength = 0
		Me.ZengoLowText.Multiline = True
		Me.ZengoLowText.Name = "ZengoLowText"
		Me.ZengoLowText.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ZengoLowText.Size = New System.Drawing.Size(73, 27)
		Me.ZengoLowText.TabIndex = 0
		Me.ZengoLowText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.SystemColors.Control
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label13.Location = New System.Drawing.Point(224, 88)
		Me.Label13.Name = "Label13"
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(25, 17)
		Me.Label13.TabIndex = 6
		Me.Label13.Text = "mm"
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.SystemColors.Control
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(224, 48)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(25, 25)
		Me.Label12.TabIndex = 5
		Me.Label12.Text = "mm"
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.SystemColors.Control
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(16, 80)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(112, 41)
		Me.Label11.TabIndex = 4
		Me.Label11.Text = "左右方向"
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.SystemColors.Control
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(16, 32)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(112, 33)
		Me.Label10.TabIndex = 3
		Me.Label10.Text = "前後方向"
		'
		'CancelBtn
		'
		Me.CancelBtn.BackColor = System.Drawing.SystemColors.Control
		Me.CancelBtn.Cursor = System.Windows.Forms.Cursors.Default
		Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.CancelBtn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CancelBtn.Location = New System.Drawing.Point(276, 392)
		Me.CancelBtn.Name = "CancelBtn"
		Me.CancelBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CancelBtn.Size = New System.Drawing.Size(121, 41)
		Me.CancelBtn.TabIndex = 1
		Me.CancelBtn.Text = "ｷｬﾝｾﾙ"
		Me.CancelBtn.UseVisualStyleBackColor = False
		'
		'OkBtn
		'
		Me.OkBtn.BackColor = System.Drawing.SystemColors.Control
		Me.OkBtn.Cursor = System.Windows.Forms.Cursors.Default
		Me.OkBtn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OkBtn.Location = New System.Drawing.Point(92, 392)
		Me.OkBtn.Name = "OkBtn"
		Me.OkBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OkBtn.Size = New System.Drawing.Size(121, 41)
		Me.OkBtn.TabIndex = 0
		Me.OkBtn.Text = "OK"
		Me.OkBtn.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.TestBtn)
		Me.Frame1.Controls.Add(Me.ZengoText)
		Me.Frame1.Controls.Add(Me.SayuText)
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.Controls.Add(Me.Label8)
		Me.Frame1.Controls.Add(Me.Label7)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(8, 16)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(265, 169)
		Me.Frame1.TabIndex = 2
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "高圧ﾍｯﾄﾞ"
		'
		'TestBtn
		'
		Me.TestBtn.BackColor = System.Drawing.SystemColors.Control
		Me.TestBtn.Cursor = System.Windows.Forms.Cursors.Default
		Me.TestBtn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TestBtn.Location = New System.Drawing.Point(136, 120)
		Me.TestBtn.Name = "TestBtn"
		Me.TestBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TestBtn.Size = New System.Drawing.Size(113, 41)
		Me.TestBtn.TabIndex = 2
		Me.TestBtn.Text = "テストカット"
		Me.TestBtn.UseVisualStyleBackColor = False
		'
		'ZengoText
		'
		Me.ZengoText.BackColor = System.Drawing.SystemColors.Window
		Me.ZengoText.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.ZengoText.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ZengoText.Location = New System.Drawing.Point(144, 40)
		Me.ZengoText.MaxLength = 0
		Me.ZengoText.Multiline = True
		Me.ZengoText.Name = "ZengoText"
		Me.ZengoText.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ZengoText.Size = New System.Drawing.Size(73, 27)
		Me.ZengoText.TabIndex = 0
		Me.ZengoText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'SayuText
		'
		Me.SayuText.BackColor = System.Drawing.SystemColors.Window
		Me.SayuText.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.SayuText.ForeColor = System.Drawing.SystemColors.WindowText
		Me.SayuText.Location = New System.Drawing.Point(144, 80)
		Me.SayuText.MaxLength = 0
		Me.SayuText.Multiline = True
		Me.SayuText.Name = "SayuText"
		Me.SayuText.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SayuText.Size = New System.Drawing.Size(73, 27)
		Me.SayuText.TabIndex = 1
		Me.SayuText.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(16, 80)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(112, 41)
		Me.Label2.TabIndex = 6
		Me.Label2.Text = "左右方向"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(16, 32)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(112, 41)
		Me.Label1.TabIndex = 5
		Me.Label1.Text = "前後方向"
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.SystemColors.Control
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(224, 88)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(25, 17)
		Me.Label8.TabIndex = 4
		Me.Label8.Text = "mm"
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(224, 48)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(25, 17)
		Me.Label7.TabIndex = 3
		Me.Label7.Text = "mm"
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.SystemColors.Control
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(296, 280)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(176, 41)
		Me.Label9.TabIndex = 8
		Me.Label9.Text = "右に偏芯：左右方向に負の値を設定"
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(296, 216)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(176, 42)
		Me.Label6.TabIndex = 7
		Me.Label6.Text = "左に偏芯：左右方向に正の値を設定"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(296, 152)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(176, 41)
		Me.Label5.TabIndex = 6
		Me.Label5.Text = "後に偏芯：前後方向に負の値を設定"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(296, 88)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(176, 41)
		Me.Label4.TabIndex = 5
		Me.Label4.Text = "前に偏芯：前後方向に正の値を設定"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(296, 48)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(41, 12)
		Me.Label3.TabIndex = 4
		Me.Label3.Text = "設定値"
		'
		'HenshinSet
		'
		Me.AcceptButton = Me.OkBtn
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.CancelBtn
		Me.ClientSize = New System.Drawing.Size(489, 447)
		Me.ControlBox = False
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.CancelBtn)
		Me.Controls.Add(Me.OkBtn)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Label9)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label3)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "HenshinSet"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.Text = "偏芯補正"
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class

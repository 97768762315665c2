<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class WarkSettei
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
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
	Public WithEvents Cancel_Button As System.Windows.Forms.Button
	Public WithEvents OK_Button As System.Windows.Forms.Button
	Public WithEvents Rect_YSize_Text As System.Windows.Forms.TextBox
	Public WithEvents Rect_XSize_Text As System.Windows.Forms.TextBox
	Public WithEvents Circle_Diameter_Text As System.Windows.Forms.TextBox
	Public WithEvents Circle_Option As System.Windows.Forms.RadioButton
	Public WithEvents Rect_Option As System.Windows.Forms.RadioButton
	Public WithEvents Circle_Diameter_Label As System.Windows.Forms.Label
	Public WithEvents Rect_XSize_Label As System.Windows.Forms.Label
	Public WithEvents Rect_YSize_Label As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Cancel_Button = New System.Windows.Forms.Button()
		Me.OK_Button = New System.Windows.Forms.Button()
		Me.Circle_Diameter_Text = New System.Windows.Forms.TextBox()
		Me.Rect_YSize_Text = New System.Windows.Forms.TextBox()
		Me.Rect_XSize_Text = New System.Windows.Forms.TextBox()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Circle_Option = New System.Windows.Forms.RadioButton()
		Me.Rect_Option = New System.Windows.Forms.RadioButton()
		Me.Circle_Diameter_Label = New System.Windows.Forms.Label()
		Me.Rect_XSize_Label = New System.Windows.Forms.Label()
		Me.Rect_YSize_Label = New System.Windows.Forms.Label()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Cancel_Button
		'
		Me.Cancel_Button.BackColor = System.Drawing.SystemColors.Control
		Me.Cancel_Button.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Cancel_Button.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Cancel_Button.Location = New System.Drawing.Point(150, 173)
		Me.Cancel_Button.Name = "Cancel_Button"
		Me.Cancel_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cancel_Button.Size = New System.Drawing.Size(69, 26)
		Me.Cancel_Button.TabIndex = 4
		Me.Cancel_Button.Text = "ｷｬﾝｾﾙ"
		Me.Cancel_Button.UseVisualStyleBackColor = False
		'
		'OK_Button
		'
		Me.OK_Button.BackColor = System.Drawing.SystemColors.Control
		Me.OK_Button.Cursor = System.Windows.Forms.Cursors.Default
		Me.OK_Button.ForeColor = System.Drawing.SystemColors.ControlText
		Me.OK_Button.Location = New System.Drawing.Point(47, 173)
		Me.OK_Button.Name = "OK_Button"
		Me.OK_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OK_Button.Size = New System.Drawing.Size(74, 26)
		Me.OK_Button.TabIndex = 3
		Me.OK_Button.Text = "OK"
		Me.OK_Button.UseVisualStyleBackColor = False
		'
		'Circle_Diameter_Text
		'
		Me.Circle_Diameter_Text.BackColor = System.Drawing.SystemColors.Window
		Me.Circle_Diameter_Text.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Circle_Diameter_Text.Enabled = False
		Me.Circle_Diameter_Text.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Circle_Diameter_Text.Location = New System.Drawing.Point(154, 96)
		Me.Circle_Diameter_Text.MaxLength = 0
		Me.Circle_Diameter_Text.Multiline = True
		Me.Circle_Diameter_Text.Name = "Circle_Diameter_Text"
		Me.Circle_Diameter_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Circle_Diameter_Text.Size = New System.Drawing.Size(76, 27)
		Me.Circle_Diameter_Text.TabIndex = 2
		Me.Circle_Diameter_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Rect_YSize_Text
		'
		Me.Rect_YSize_Text.BackColor = System.Drawing.SystemColors.Window
		Me.Rect_YSize_Text.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Rect_YSize_Text.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Rect_YSize_Text.Location = New System.Drawing.Point(50, 107)
		Me.Rect_YSize_Text.MaxLength = 0
		Me.Rect_YSize_Text.Multiline = True
		Me.Rect_YSize_Text.Name = "Rect_YSize_Text"
		Me.Rect_YSize_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Rect_YSize_Text.Size = New System.Drawing.Size(76, 27)
		Me.Rect_YSize_Text.TabIndex = 1
		Me.Rect_YSize_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Rect_XSize_Text
		'
		Me.Rect_XSize_Text.BackColor = System.Drawing.SystemColors.Window
		Me.Rect_XSize_Text.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Rect_XSize_Text.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Rect_XSize_Text.Location = New System.Drawing.Point(50, 68)
		Me.Rect_XSize_Text.MaxLength = 0
		Me.Rect_XSize_Text.Multiline = True
		Me.Rect_XSize_Text.Name = "Rect_XSize_Text"
		Me.Rect_XSize_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Rect_XSize_Text.Size = New System.Drawing.Size(76, 27)
		Me.Rect_XSize_Text.TabIndex = 0
		Me.Rect_XSize_Text.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.Circle_Option)
		Me.Frame1.Controls.Add(Me.Rect_Option)
		Me.Frame1.Controls.Add(Me.Circle_Diameter_Label)
		Me.Frame1.Controls.Add(Me.Rect_XSize_Label)
		Me.Frame1.Controls.Add(Me.Rect_YSize_Label)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(11, 7)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(244, 150)
		Me.Frame1.TabIndex = 5
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "ワーク形状"
		'
		'Circle_Option
		'
		Me.Circle_Option.BackColor = System.Drawing.SystemColors.Control
		Me.Circle_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.Circle_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Circle_Option.Location = New System.Drawing.Point(144, 24)
		Me.Circle_Option.Name = "Circle_Option"
		Me.Circle_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Circle_Option.Size = New System.Drawing.Size(87, 22)
		Me.Circle_Option.TabIndex = 3
		Me.Circle_Option.TabStop = True
		Me.Circle_Option.Text = "円"
		Me.Circle_Option.UseVisualStyleBackColor = False
		'
		'Rect_Option
		'
		Me.Rect_Option.BackColor = System.Drawing.SystemColors.Control
		Me.Rect_Option.Cursor = System.Windows.Forms.Cursors.Default
		Me.Rect_Option.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Rect_Option.Location = New System.Drawing.Point(16, 24)
		Me.Rect_Option.Name = "Rect_Option"
		Me.Rect_Option.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Rect_Option.Size = New System.Drawing.Size(113, 21)
		Me.Rect_Option.TabIndex = 2
		Me.Rect_Option.TabStop = True
		Me.Rect_Option.Text = "矩形"
		Me.Rect_Option.UseVisualStyleBackColor = False
		'
		'Circle_Diameter_Label
		'
		Me.Circle_Diameter_Label.AutoSize = True
		Me.Circle_Diameter_Label.BackColor = System.Drawing.SystemColors.Control
		Me.Circle_Diameter_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.Circle_Diameter_Label.Enabled = False
		Me.Circle_Diameter_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Circle_Diameter_Label.Location = New System.Drawing.Point(143, 69)
		Me.Circle_Diameter_Label.Name = "Circle_Diameter_Label"
		Me.Circle_Diameter_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Circle_Diameter_Label.Size = New System.Drawing.Size(29, 12)
		Me.Circle_Diameter_Label.TabIndex = 4
		Me.Circle_Diameter_Label.Text = "直径"
		'
		'Rect_XSize_Label
		'
		Me.Rect_XSize_Label.AutoSize = True
		Me.Rect_XSize_Label.BackColor = System.Drawing.SystemColors.Control
		Me.Rect_XSize_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.Rect_XSize_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Rect_XSize_Label.Location = New System.Drawing.Point(17, 67)
		Me.Rect_XSize_Label.Name = "Rect_XSize_Label"
		Me.Rect_XSize_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Rect_XSize_Label.Size = New System.Drawing.Size(14, 12)
		Me.Rect_XSize_Label.TabIndex = 1
		Me.Rect_XSize_Label.Text = "X:"
		Me.Rect_XSize_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'Rect_YSize_Label
		'
		Me.Rect_YSize_Label.AutoSize = True
		Me.Rect_YSize_Label.BackColor = System.Drawing.SystemColors.Control
		Me.Rect_YSize_Label.Cursor = System.Windows.Forms.Cursors.Default
		Me.Rect_YSize_Label.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Rect_YSize_Label.Location = New System.Drawing.Point(17, 106)
		Me.Rect_YSize_Label.Name = "Rect_YSize_Label"
		Me.Rect_YSize_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Rect_YSize_Label.Size = New System.Drawing.Size(14, 12)
		Me.Rect_YSize_Label.TabIndex = 0
		Me.Rect_YSize_Label.Text = "Y:"
		Me.Rect_YSize_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'WarkSettei
		'
		Me.AcceptButton = Me.OK_Button
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.Cancel_Button
		Me.ClientSize = New System.Drawing.Size(268, 208)
		Me.ControlBox = False
		Me.Controls.Add(Me.Cancel_Button)
		Me.Controls.Add(Me.OK_Button)
		Me.Controls.Add(Me.Circle_Diameter_Text)
		Me.Controls.Add(Me.Rect_YSize_Text)
		Me.Controls.Add(Me.Rect_XSize_Text)
		Me.Controls.Add(Me.Frame1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Location = New System.Drawing.Point(398, 275)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "WarkSettei"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "ワーク設定"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class

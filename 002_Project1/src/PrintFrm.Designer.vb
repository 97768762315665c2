<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintFrm
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームはコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer
	Public WithEvents CancelCommand As System.Windows.Forms.Button
	Public WithEvents PrintCommand As System.Windows.Forms.Button
	Public WithEvents PreviewCommand As System.Windows.Forms.Button
	Public WithEvents AllOption As System.Windows.Forms.RadioButton
	Public WithEvents ObjectOption As System.Windows.Forms.RadioButton
	Public WithEvents ActualOption As System.Windows.Forms.RadioButton
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents PaperDirectionLabel As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents PaperSizeLabel As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents PrinterNameLabel As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
	'Windows フォーム デザイナーを使用して変更できます。
	'コード エディターは使用しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.CancelCommand = New System.Windows.Forms.Button
		Me.PrintCommand = New System.Windows.Forms.Button
		Me.PreviewCommand = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.AllOption = New System.Windows.Forms.RadioButton
		Me.ObjectOption = New System.Windows.Forms.RadioButton
		Me.ActualOption = New System.Windows.Forms.RadioButton
		Me.PaperDirectionLabel = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.PaperSizeLabel = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.PrinterNameLabel = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		Me.CancelCommand.BackColor = System.Drawing.SystemColors.Control
		Me.CancelCommand.Cursor = System.Windows.Forms.Cursors.Default
		Me.CancelCommand.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CancelCommand.Location = New System.Drawing.Point(344, 200)
		Me.CancelCommand.Name = "CancelCommand"
		Me.CancelCommand.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CancelCommand.Size = New System.Drawing.Size(81, 25)
		Me.CancelCommand.TabIndex = 9
		Me.CancelCommand.Text = My.Resources.str0307
		Me.CancelCommand.UseVisualStyleBackColor = False
		Me.PrintCommand.BackColor = System.Drawing.SystemColors.Control
		Me.PrintCommand.Cursor = System.Windows.Forms.Cursors.Default
		Me.PrintCommand.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PrintCommand.Location = New System.Drawing.Point(264, 200)
		Me.PrintCommand.Name = "PrintCommand"
		Me.PrintCommand.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PrintCommand.Size = New System.Drawing.Size(73, 25)
		Me.PrintCommand.TabIndex = 8
		Me.PrintCommand.Text = My.Resources.str1266
		Me.PrintCommand.UseVisualStyleBackColor = False
		Me.PreviewCommand.BackColor = System.Drawing.SystemColors.Control
		Me.PreviewCommand.Cursor = System.Windows.Forms.Cursors.Default
		Me.PreviewCommand.Enabled = False
		Me.PreviewCommand.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PreviewCommand.Location = New System.Drawing.Point(16, 200)
		Me.PreviewCommand.Name = "PreviewCommand"
		Me.PreviewCommand.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PreviewCommand.Size = New System.Drawing.Size(73, 25)
		Me.PreviewCommand.TabIndex = 7
		Me.PreviewCommand.Text = "プレビュー"
		Me.PreviewCommand.UseVisualStyleBackColor = False
		Me.PreviewCommand.Visible = False
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.AllOption)
		Me.Frame1.Controls.Add(Me.ObjectOption)
		Me.Frame1.Controls.Add(Me.ActualOption)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(8, 64)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(417, 121)
		Me.Frame1.TabIndex = 6
		Me.Frame1.TabStop = False
		Me.Frame1.Text = My.Resources.str1262
		Me.AllOption.BackColor = System.Drawing.SystemColors.Control
		Me.AllOption.Cursor = System.Windows.Forms.Cursors.Default
		Me.AllOption.ForeColor = System.Drawing.SystemColors.ControlText
		Me.AllOption.Location = New System.Drawing.Point(16, 80)
		Me.AllOption.Name = "AllOption"
		Me.AllOption.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.AllOption.Size = New System.Drawing.Size(289, 25)
		Me.AllOption.TabIndex = 2
		Me.AllOption.TabStop = True
		Me.AllOption.Text = My.Resources.str1265
		Me.AllOption.UseVisualStyleBackColor = False
		Me.ObjectOption.BackColor = System.Drawing.SystemColors.Control
		Me.ObjectOption.Cursor = System.Windows.Forms.Cursors.Default
		Me.ObjectOption.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ObjectOption.Location = New System.Drawing.Point(16, 56)
		Me.ObjectOption.Name = "ObjectOption"
		Me.ObjectOption.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ObjectOption.Size = New System.Drawing.Size(265, 17)
		Me.ObjectOption.TabIndex = 1
		Me.ObjectOption.TabStop = True
		Me.ObjectOption.Text = My.Resources.str1264
		Me.ObjectOption.UseVisualStyleBackColor = False
		Me.ActualOption.BackColor = System.Drawing.SystemColors.Control
		Me.ActualOption.Cursor = System.Windows.Forms.Cursors.Default
		Me.ActualOption.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ActualOption.Location = New System.Drawing.Point(16, 24)
		Me.ActualOption.Name = "ActualOption"
		Me.ActualOption.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ActualOption.Size = New System.Drawing.Size(241, 25)
		Me.ActualOption.TabIndex = 0
		Me.ActualOption.TabStop = True
		Me.ActualOption.Text = My.Resources.str1263
		Me.ActualOption.UseVisualStyleBackColor = False
		Me.PaperDirectionLabel.BackColor = System.Drawing.SystemColors.Control
		Me.PaperDirectionLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.PaperDirectionLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PaperDirectionLabel.Location = New System.Drawing.Point(336, 32)
		Me.PaperDirectionLabel.Name = "PaperDirectionLabel"
		Me.PaperDirectionLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PaperDirectionLabel.Size = New System.Drawing.Size(97, 17)
		Me.PaperDirectionLabel.TabIndex = 5
		Me.PaperDirectionLabel.Text = "Label6"
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(272, 32)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(70, 17)
		Me.Label5.TabIndex = 4
		Me.Label5.Text = My.Resources.str1261
		Me.PaperSizeLabel.BackColor = System.Drawing.SystemColors.Control
		Me.PaperSizeLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.PaperSizeLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PaperSizeLabel.Location = New System.Drawing.Point(104, 32)
		Me.PaperSizeLabel.Name = "PaperSizeLabel"
		Me.PaperSizeLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PaperSizeLabel.Size = New System.Drawing.Size(153, 17)
		Me.PaperSizeLabel.TabIndex = 3
		Me.PaperSizeLabel.Text = "Label4"
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(16, 32)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(81, 17)
		Me.Label2.TabIndex = 2
		Me.Label2.Text = My.Resources.str1260
		Me.PrinterNameLabel.BackColor = System.Drawing.SystemColors.Control
		Me.PrinterNameLabel.Cursor = System.Windows.Forms.Cursors.Default
		Me.PrinterNameLabel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PrinterNameLabel.Location = New System.Drawing.Point(104, 8)
		Me.PrinterNameLabel.Name = "PrinterNameLabel"
		Me.PrinterNameLabel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PrinterNameLabel.Size = New System.Drawing.Size(321, 17)
		Me.PrinterNameLabel.TabIndex = 1
		Me.PrinterNameLabel.Text = "Label3"
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(16, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(81, 17)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = My.Resources.str1259
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(432, 232)
		Me.Controls.Add(Me.CancelCommand)
		Me.Controls.Add(Me.PrintCommand)
		Me.Controls.Add(Me.PreviewCommand)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.PaperDirectionLabel)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.PaperSizeLabel)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.PrinterNameLabel)
		Me.Controls.Add(Me.Label1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Location = New System.Drawing.Point(4, 30)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "PrintFrm"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowIcon = False
		Me.Text = "Form2"
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub
#End Region 
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DBPRINT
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
	Public WithEvents canbtn As System.Windows.Forms.Button
	Public WithEvents RangeEnd As System.Windows.Forms.TextBox
	Public WithEvents RangeStart As System.Windows.Forms.TextBox
	Public WithEvents Print_Report As System.Windows.Forms.Button
	Public WithEvents OutputList As System.Windows.Forms.ComboBox
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.canbtn = New System.Windows.Forms.Button
		Me.RangeEnd = New System.Windows.Forms.TextBox
		Me.RangeStart = New System.Windows.Forms.TextBox
		Me.Print_Report = New System.Windows.Forms.Button
		Me.OutputList = New System.Windows.Forms.ComboBox
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me.canbtn.BackColor = System.Drawing.SystemColors.Control
		Me.canbtn.Cursor = System.Windows.Forms.Cursors.Default
		Me.canbtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.canbtn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.canbtn.Location = New System.Drawing.Point(200, 168)
		Me.canbtn.Name = "canbtn"
		Me.canbtn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.canbtn.Size = New System.Drawing.Size(98, 46)
		Me.canbtn.TabIndex = 8
		Me.canbtn.Text = "ｷｬﾝｾﾙ"
		Me.canbtn.UseVisualStyleBackColor = False
		Me.RangeEnd.BackColor = System.Drawing.SystemColors.Window
		Me.RangeEnd.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.RangeEnd.ForeColor = System.Drawing.SystemColors.WindowText
		Me.RangeEnd.Location = New System.Drawing.Point(200, 120)
		Me.RangeEnd.MaxLength = 4
		Me.RangeEnd.Name = "RangeEnd"
		Me.RangeEnd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.RangeEnd.Size = New System.Drawing.Size(97, 19)
		Me.RangeEnd.TabIndex = 2
		Me.RangeEnd.Text = "   "
		Me.RangeEnd.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.RangeStart.BackColor = System.Drawing.SystemColors.Window
		Me.RangeStart.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.RangeStart.ForeColor = System.Drawing.SystemColors.WindowText
		Me.RangeStart.Location = New System.Drawing.Point(200, 80)
		Me.RangeStart.MaxLength = 4
		Me.RangeStart.Name = "RangeStart"
		Me.RangeStart.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.RangeStart.Size = New System.Drawing.Size(97, 19)
		Me.RangeStart.TabIndex = 1
		Me.RangeStart.Text = "   "
		Me.RangeStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		Me.Print_Report.BackColor = System.Drawing.SystemColors.Control
		Me.Print_Report.Cursor = System.Windows.Forms.Cursors.Default
		Me.Print_Report.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Print_Report.Location = New System.Drawing.Point(64, 168)
		Me.Print_Report.Name = "Print_Report"
		Me.Print_Report.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Print_Report.Size = New System.Drawing.Size(97, 46)
		Me.Print_Report.TabIndex = 3
		Me.Print_Report.Text = "表示"
		Me.Print_Report.UseVisualStyleBackColor = False
		Me.OutputList.BackColor = System.Drawing.SystemColors.Window
		Me.OutputList.Cursor = System.Windows.Forms.Cursors.Default
		Me.OutputList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.OutputList.ForeColor = System.Drawing.SystemColors.WindowText
		Me.OutputList.Location = New System.Drawing.Point(104, 40)
		Me.OutputList.Name = "OutputList"
		Me.OutputList.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.OutputList.Size = New System.Drawing.Size(235, 20)
		Me.OutputList.TabIndex = 0
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(136, 120)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(57, 17)
		Me.Label7.TabIndex = 7
		Me.Label7.Text = "終了:"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(144, 81)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(49, 17)
		Me.Label6.TabIndex = 6
		Me.Label6.Text = "開始:"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.Label5.AutoSize = True
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(90, 83)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(29, 12)
		Me.Label5.TabIndex = 5
		Me.Label5.Text = "範囲"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(45, 43)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(29, 12)
		Me.Label2.TabIndex = 4
		Me.Label2.Text = "内容"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.AcceptButton = Me.Print_Report
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.CancelButton = Me.canbtn
		Me.ClientSize = New System.Drawing.Size(359, 234)
		Me.ControlBox = False
		Me.Controls.Add(canbtn)
		Me.Controls.Add(RangeEnd)
		Me.Controls.Add(RangeStart)
		Me.Controls.Add(Print_Report)
		Me.Controls.Add(OutputList)
		Me.Controls.Add(Label7)
		Me.Controls.Add(Label6)
		Me.Controls.Add(Label5)
		Me.Controls.Add(Label2)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(160, 167)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "DBPRINT"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "データベース一覧表示"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class

Imports VB = Microsoft.VisualBasic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class PreviewForm
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
    Public WithEvents HScroll1 As System.Windows.Forms.HScrollBar
    Public WithEvents VScroll1 As System.Windows.Forms.VScrollBar
    Public WithEvents Picture2 As System.Windows.Forms.PictureBox
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public WithEvents CommandZoomDown As System.Windows.Forms.Button
    Public WithEvents CommandZoomUp As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.HScroll1 = New System.Windows.Forms.HScrollBar
        Me.VScroll1 = New System.Windows.Forms.VScrollBar
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.Picture2 = New System.Windows.Forms.PictureBox
        Me.CommandZoomDown = New System.Windows.Forms.Button
        Me.CommandZoomUp = New System.Windows.Forms.Button
        Me.Command1 = New System.Windows.Forms.Button
        Me.Picture1.SuspendLayout()
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'HScroll1
        '
        Me.HScroll1.Cursor = System.Windows.Forms.Cursors.Default
        Me.HScroll1.LargeChange = 1
        Me.HScroll1.Location = New System.Drawing.Point(8, 400)
        Me.HScroll1.Maximum = 32767
        Me.HScroll1.Name = "HScroll1"
        Me.HScroll1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HScroll1.Size = New System.Drawing.Size(433, 17)
        Me.HScroll1.TabIndex = 5
        Me.HScroll1.TabStop = True
        '
        'VScroll1
        '
        Me.VScroll1.Cursor = System.Windows.Forms.Cursors.Default
        Me.VScroll1.LargeChange = 1
        Me.VScroll1.Location = New System.Drawing.Point(504, 32)
        Me.VScroll1.Maximum = 32767
        Me.VScroll1.Name = "VScroll1"
        Me.VScroll1.Size = New System.Drawing.Size(17, 329)
        Me.VScroll1.TabIndex = 4
        Me.VScroll1.TabStop = True
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Controls.Add(Me.Picture2)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(-8, 40)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(449, 329)
        Me.Picture1.TabIndex = 3
        Me.Picture1.TabStop = True
        '
        'Picture2
        '
        Me.Picture2.BackColor = System.Drawing.Color.White
        Me.Picture2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture2.Location = New System.Drawing.Point(120, 112)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(81, 129)
        Me.Picture2.TabIndex = 0
        Me.Picture2.TabStop = False
        '
        'CommandZoomDown
        '
        Me.CommandZoomDown.BackColor = System.Drawing.SystemColors.Control
        Me.CommandZoomDown.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandZoomDown.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandZoomDown.Location = New System.Drawing.Point(152, 8)
        Me.CommandZoomDown.Name = "CommandZoomDown"
        Me.CommandZoomDown.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandZoomDown.Size = New System.Drawing.Size(73, 25)
        Me.CommandZoomDown.TabIndex = 2
        Me.CommandZoomDown.Text = "縮小"
        Me.CommandZoomDown.UseVisualStyleBackColor = False
        '
        'CommandZoomUp
        '
        Me.CommandZoomUp.BackColor = System.Drawing.SystemColors.Control
        Me.CommandZoomUp.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandZoomUp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandZoomUp.Location = New System.Drawing.Point(80, 8)
        Me.CommandZoomUp.Name = "CommandZoomUp"
        Me.CommandZoomUp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandZoomUp.Size = New System.Drawing.Size(65, 25)
        Me.CommandZoomUp.TabIndex = 1
        Me.CommandZoomUp.Text = "拡大"
        Me.CommandZoomUp.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(8, 8)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(65, 25)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "閉じる"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'PreviewForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(528, 440)
        Me.Controls.Add(Me.HScroll1)
        Me.Controls.Add(Me.VScroll1)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.CommandZoomDown)
        Me.Controls.Add(Me.CommandZoomUp)
        Me.Controls.Add(Me.Command1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 30)
        Me.Name = "PreviewForm"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "プレビュー"
        Me.Picture1.ResumeLayout(False)
        CType(Me.Picture2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class

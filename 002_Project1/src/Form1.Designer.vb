<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Form1
	Inherits System.Windows.Forms.Form

	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public WithEvents RituBox As System.Windows.Forms.PictureBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents VScroll1 As System.Windows.Forms.VScrollBar
	Public WithEvents LineBox As System.Windows.Forms.PictureBox
	Public WithEvents TextLineArea As System.Windows.Forms.PictureBox

	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.RituBox = New System.Windows.Forms.PictureBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.VScroll1 = New System.Windows.Forms.VScrollBar()
        Me.LineBox = New System.Windows.Forms.PictureBox()
        Me.TextLineArea = New System.Windows.Forms.PictureBox()
        Me.OpePanel_90 = New System.Windows.Forms.PictureBox()
        Me.rulerV = New System.Windows.Forms.PictureBox()
        Me.HScroll1 = New System.Windows.Forms.HScrollBar()
        Me.rulerH = New System.Windows.Forms.PictureBox()
        Me.OpePanel_0 = New System.Windows.Forms.PictureBox()
        CType(Me.RituBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LineBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextLineArea, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OpePanel_90, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rulerV, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.rulerH, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OpePanel_0, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'RituBox
        '
        Me.RituBox.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.RituBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.RituBox.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.RituBox.ForeColor = System.Drawing.Color.Red
        Me.RituBox.Location = New System.Drawing.Point(0, 0)
        Me.RituBox.Name = "RituBox"
        Me.RituBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RituBox.Size = New System.Drawing.Size(15, 15)
        Me.RituBox.TabIndex = 0
        Me.RituBox.TabStop = False
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.AcceptsTab = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(0, 0)
        Me.Text1.MaxLength = 0
        Me.Text1.Multiline = True
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(17, 27)
        Me.Text1.TabIndex = 0
        '
        'VScroll1
        '
        Me.VScroll1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.VScroll1.LargeChange = 2
        Me.VScroll1.Location = New System.Drawing.Point(280, 84)
        Me.VScroll1.Maximum = 21
        Me.VScroll1.Name = "VScroll1"
        Me.VScroll1.Size = New System.Drawing.Size(15, 112)
        Me.VScroll1.TabIndex = 1
        Me.VScroll1.Value = 10
        Me.VScroll1.Visible = False
        '
        'LineBox
        '
        Me.LineBox.BackColor = System.Drawing.Color.Transparent
        Me.LineBox.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.LineBox.Enabled = False
        Me.LineBox.ForeColor = System.Drawing.Color.Red
        Me.LineBox.Location = New System.Drawing.Point(0, 0)
        Me.LineBox.Name = "LineBox"
        Me.LineBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LineBox.Size = New System.Drawing.Size(15, 15)
        Me.LineBox.TabIndex = 4
        Me.LineBox.TabStop = False
        '
        'TextLineArea
        '
        Me.TextLineArea.BackColor = System.Drawing.Color.Transparent
        Me.TextLineArea.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TextLineArea.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.TextLineArea.Enabled = False
        Me.TextLineArea.ForeColor = System.Drawing.Color.Red
        Me.TextLineArea.Location = New System.Drawing.Point(0, 0)
        Me.TextLineArea.Name = "TextLineArea"
        Me.TextLineArea.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextLineArea.Size = New System.Drawing.Size(15, 15)
        Me.TextLineArea.TabIndex = 3
        Me.TextLineArea.TabStop = False
        '
        'OpePanel_90
        '
        Me.OpePanel_90.Cursor = System.Windows.Forms.Cursors.Default
        Me.OpePanel_90.Enabled = False
        Me.OpePanel_90.Image = CType(resources.GetObject("OpePanel_90.Image"), System.Drawing.Image)
        Me.OpePanel_90.Location = New System.Drawing.Point(12, 12)
        Me.OpePanel_90.Name = "OpePanel_90"
        Me.OpePanel_90.Size = New System.Drawing.Size(52, 148)
        Me.OpePanel_90.TabIndex = 15
        Me.OpePanel_90.TabStop = False
        '
        'rulerV
        '
        Me.rulerV.BackColor = System.Drawing.SystemColors.Control
        Me.rulerV.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rulerV.Location = New System.Drawing.Point(0, 12)
        Me.rulerV.Name = "rulerV"
        Me.rulerV.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rulerV.Size = New System.Drawing.Size(11, 67)
        Me.rulerV.TabIndex = 16
        Me.rulerV.TabStop = False
        '
        'HScroll1
        '
        Me.HScroll1.Cursor = System.Windows.Forms.Cursors.Arrow
        Me.HScroll1.LargeChange = 2
        Me.HScroll1.Location = New System.Drawing.Point(91, 203)
        Me.HScroll1.Maximum = 21
        Me.HScroll1.Minimum = 1
        Me.HScroll1.Name = "HScroll1"
        Me.HScroll1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HScroll1.Size = New System.Drawing.Size(78, 15)
        Me.HScroll1.TabIndex = 2
        Me.HScroll1.Value = 10
        Me.HScroll1.Visible = False
        '
        'rulerH
        '
        Me.rulerH.BackColor = System.Drawing.SystemColors.Control
        Me.rulerH.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rulerH.Location = New System.Drawing.Point(17, 0)
        Me.rulerH.Name = "rulerH"
        Me.rulerH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rulerH.Size = New System.Drawing.Size(43, 11)
        Me.rulerH.TabIndex = 2
        Me.rulerH.TabStop = False
        '
        'OpePanel_0
        '
        Me.OpePanel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.OpePanel_0.Enabled = False
        Me.OpePanel_0.Image = CType(resources.GetObject("OpePanel_0.Image"), System.Drawing.Image)
        Me.OpePanel_0.Location = New System.Drawing.Point(74, 141)
        Me.OpePanel_0.Name = "OpePanel_0"
        Me.OpePanel_0.Size = New System.Drawing.Size(113, 32)
        Me.OpePanel_0.TabIndex = 17
        Me.OpePanel_0.TabStop = False
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(385, 217)
        Me.Controls.Add(Me.rulerH)
        Me.Controls.Add(Me.rulerV)
        Me.Controls.Add(Me.VScroll1)
        Me.Controls.Add(Me.HScroll1)
        Me.Controls.Add(Me.OpePanel_0)
        Me.Controls.Add(Me.RituBox)
        Me.Controls.Add(Me.OpePanel_90)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.TextLineArea)
        Me.Controls.Add(Me.LineBox)
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(355, 315)
        Me.Name = "Form1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Form1"
        CType(Me.RituBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LineBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextLineArea, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OpePanel_90, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rulerV, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.rulerH, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OpePanel_0, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents OpePanel_90 As System.Windows.Forms.PictureBox
    Public WithEvents rulerV As System.Windows.Forms.PictureBox
	Public WithEvents HScroll1 As System.Windows.Forms.HScrollBar
	Public WithEvents rulerH As System.Windows.Forms.PictureBox
	Public WithEvents OpePanel_0 As System.Windows.Forms.PictureBox
End Class

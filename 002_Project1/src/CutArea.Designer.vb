<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CutArea
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
			If Not ShapeContainer1 Is Nothing Then
				Dim DefInstance As Integer
				For DefInstance = ShapeContainer1.Shapes.Count - 1 To 0 Step -1
					ShapeContainer1.Shapes(DefInstance).Dispose()
				Next 
				ShapeContainer1.Shapes.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
    Public WithEvents AllAreaCmd As System.Windows.Forms.Button
    Public WithEvents ResetScale As System.Windows.Forms.Button
    Public WithEvents Command5 As System.Windows.Forms.Button
    Public WithEvents Center As System.Windows.Forms.PictureBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents BottomRight As System.Windows.Forms.PictureBox
    Public WithEvents TopRight As System.Windows.Forms.PictureBox
    Public WithEvents BottomLeft As System.Windows.Forms.PictureBox
    Public WithEvents TopLeft As System.Windows.Forms.PictureBox
    Public WithEvents PenIcon As System.Windows.Forms.PictureBox
    Public WithEvents UpIcon As System.Windows.Forms.PictureBox
    Public WithEvents DownIcon As System.Windows.Forms.PictureBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Shape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    '注: 以下のプロシージャは Windows フォーム デザイナで必要です
    '修正するには、Windows フォーム デザイナを使用してください。
    '他のコード エディタを使用しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CutArea))
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.Shape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape
        Me.AllAreaCmd = New System.Windows.Forms.Button
        Me.ResetScale = New System.Windows.Forms.Button
        Me.Command5 = New System.Windows.Forms.Button
        Me.Center = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.BottomRight = New System.Windows.Forms.PictureBox
        Me.TopRight = New System.Windows.Forms.PictureBox
        Me.BottomLeft = New System.Windows.Forms.PictureBox
        Me.TopLeft = New System.Windows.Forms.PictureBox
        Me.PenIcon = New System.Windows.Forms.PictureBox
        Me.UpIcon = New System.Windows.Forms.PictureBox
        Me.DownIcon = New System.Windows.Forms.PictureBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.OpePanel_90_PictureBox = New System.Windows.Forms.PictureBox
        Me.OpePanel_0_PictureBox = New System.Windows.Forms.PictureBox
        Me.CheckTool_Frame = New System.Windows.Forms.GroupBox
        Me.CheckTool_Pen_Radio = New System.Windows.Forms.RadioButton
        Me.CheckTool_Pointer_Radio = New System.Windows.Forms.RadioButton
        CType(Me.Center, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopRight, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BottomLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TopLeft, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PenIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.UpIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DownIcon, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OpePanel_90_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.OpePanel_0_PictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CheckTool_Frame.SuspendLayout()
        Me.SuspendLayout()
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Enabled = False
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Shape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(514, 331)
        Me.ShapeContainer1.TabIndex = 8
        Me.ShapeContainer1.TabStop = False
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.SystemColors.Window
        Me.Shape1.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.Shape1.BorderColor = System.Drawing.Color.Black
        Me.Shape1.Enabled = False
        Me.Shape1.FillColor = System.Drawing.Color.White
        Me.Shape1.Location = New System.Drawing.Point(184, 8)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(273, 225)
        '
        'AllAreaCmd
        '
        Me.AllAreaCmd.BackColor = System.Drawing.SystemColors.Control
        Me.AllAreaCmd.Cursor = System.Windows.Forms.Cursors.Default
        Me.AllAreaCmd.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AllAreaCmd.Location = New System.Drawing.Point(8, 8)
        Me.AllAreaCmd.Name = "AllAreaCmd"
        Me.AllAreaCmd.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AllAreaCmd.Size = New System.Drawing.Size(121, 41)
        Me.AllAreaCmd.TabIndex = 7
        Me.AllAreaCmd.Text = My.Resources.Resources.str1322
        Me.AllAreaCmd.UseVisualStyleBackColor = False
        '
        'ResetScale
        '
        Me.ResetScale.BackColor = System.Drawing.SystemColors.Control
        Me.ResetScale.Cursor = System.Windows.Forms.Cursors.Default
        Me.ResetScale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ResetScale.Location = New System.Drawing.Point(8, 304)
        Me.ResetScale.Name = "ResetScale"
        Me.ResetScale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResetScale.Size = New System.Drawing.Size(17, 17)
        Me.ResetScale.TabIndex = 6
        Me.ResetScale.TabStop = False
        Me.ResetScale.UseVisualStyleBackColor = False
        '
        'Command5
        '
        Me.Command5.BackColor = System.Drawing.SystemColors.Control
        Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command5.Location = New System.Drawing.Point(413, 288)
        Me.Command5.Name = "Command5"
        Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command5.Size = New System.Drawing.Size(89, 33)
        Me.Command5.TabIndex = 0
        Me.Command5.Text = "終了(&X)"
        Me.Command5.UseVisualStyleBackColor = False
        '
        'Center
        '
        Me.Center.BackColor = System.Drawing.SystemColors.Window
        Me.Center.Cursor = System.Windows.Forms.Cursors.Default
        Me.Center.Image = CType(resources.GetObject("Center.Image"), System.Drawing.Image)
        Me.Center.Location = New System.Drawing.Point(304, 104)
        Me.Center.Name = "Center"
        Me.Center.Size = New System.Drawing.Size(32, 32)
        Me.Center.TabIndex = 8
        Me.Center.TabStop = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(97, 244)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(80, 18)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "出力原点"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'BottomRight
        '
        Me.BottomRight.BackColor = System.Drawing.SystemColors.Window
        Me.BottomRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.BottomRight.Image = CType(resources.GetObject("BottomRight.Image"), System.Drawing.Image)
        Me.BottomRight.Location = New System.Drawing.Point(425, 201)
        Me.BottomRight.Name = "BottomRight"
        Me.BottomRight.Size = New System.Drawing.Size(32, 32)
        Me.BottomRight.TabIndex = 9
        Me.BottomRight.TabStop = False
        '
        'TopRight
        '
        Me.TopRight.BackColor = System.Drawing.SystemColors.Window
        Me.TopRight.Cursor = System.Windows.Forms.Cursors.Default
        Me.TopRight.Image = CType(resources.GetObject("TopRight.Image"), System.Drawing.Image)
        Me.TopRight.Location = New System.Drawing.Point(425, 9)
        Me.TopRight.Name = "TopRight"
        Me.TopRight.Size = New System.Drawing.Size(32, 32)
        Me.TopRight.TabIndex = 10
        Me.TopRight.TabStop = False
        '
        'BottomLeft
        '
        Me.BottomLeft.BackColor = System.Drawing.SystemColors.Window
        Me.BottomLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.BottomLeft.Image = CType(resources.GetObject("BottomLeft.Image"), System.Drawing.Image)
        Me.BottomLeft.Location = New System.Drawing.Point(185, 201)
        Me.BottomLeft.Name = "BottomLeft"
        Me.BottomLeft.Size = New System.Drawing.Size(32, 32)
        Me.BottomLeft.TabIndex = 11
        Me.BottomLeft.TabStop = False
        '
        'TopLeft
        '
        Me.TopLeft.BackColor = System.Drawing.SystemColors.Window
        Me.TopLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.TopLeft.Image = CType(resources.GetObject("TopLeft.Image"), System.Drawing.Image)
        Me.TopLeft.Location = New System.Drawing.Point(185, 9)
        Me.TopLeft.Name = "TopLeft"
        Me.TopLeft.Size = New System.Drawing.Size(32, 32)
        Me.TopLeft.TabIndex = 12
        Me.TopLeft.TabStop = False
        '
        'PenIcon
        '
        Me.PenIcon.Cursor = System.Windows.Forms.Cursors.Default
        Me.PenIcon.Image = CType(resources.GetObject("PenIcon.Image"), System.Drawing.Image)
        Me.PenIcon.Location = New System.Drawing.Point(472, 96)
        Me.PenIcon.Name = "PenIcon"
        Me.PenIcon.Size = New System.Drawing.Size(32, 32)
        Me.PenIcon.TabIndex = 13
        Me.PenIcon.TabStop = False
        '
        'UpIcon
        '
        Me.UpIcon.Cursor = System.Windows.Forms.Cursors.Default
        Me.UpIcon.Image = CType(resources.GetObject("UpIcon.Image"), System.Drawing.Image)
        Me.UpIcon.Location = New System.Drawing.Point(472, 56)
        Me.UpIcon.Name = "UpIcon"
        Me.UpIcon.Size = New System.Drawing.Size(32, 32)
        Me.UpIcon.TabIndex = 14
        Me.UpIcon.TabStop = False
        '
        'DownIcon
        '
        Me.DownIcon.Cursor = System.Windows.Forms.Cursors.Default
        Me.DownIcon.Image = CType(resources.GetObject("DownIcon.Image"), System.Drawing.Image)
        Me.DownIcon.Location = New System.Drawing.Point(472, 136)
        Me.DownIcon.Name = "DownIcon"
        Me.DownIcon.Size = New System.Drawing.Size(32, 32)
        Me.DownIcon.TabIndex = 15
        Me.DownIcon.TabStop = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(358, 240)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(25, 17)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "mm"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(152, 113)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(25, 17)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "mm"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(274, 240)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(77, 17)
        Me.Label5.TabIndex = 2
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(16, 113)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(129, 17)
        Me.Label4.TabIndex = 1
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'OpePanel_90_PictureBox
        '
        Me.OpePanel_90_PictureBox.Image = My.Resources.Resources.OpePanel_90_36_85
        Me.OpePanel_90_PictureBox.Location = New System.Drawing.Point(141, 148)
        Me.OpePanel_90_PictureBox.Name = "OpePanel_90_PictureBox"
        Me.OpePanel_90_PictureBox.Size = New System.Drawing.Size(36, 85)
        Me.OpePanel_90_PictureBox.TabIndex = 16
        Me.OpePanel_90_PictureBox.TabStop = False
        '
        'OpePanel_0_PictureBox
        '
        Me.OpePanel_0_PictureBox.Image = My.Resources.Resources.OpePanel_0_85_36
        Me.OpePanel_0_PictureBox.Location = New System.Drawing.Point(183, 239)
        Me.OpePanel_0_PictureBox.Name = "OpePanel_0_PictureBox"
        Me.OpePanel_0_PictureBox.Size = New System.Drawing.Size(85, 36)
        Me.OpePanel_0_PictureBox.TabIndex = 17
        Me.OpePanel_0_PictureBox.TabStop = False
        '
        'CheckTool_Frame
        '
        Me.CheckTool_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.CheckTool_Frame.Controls.Add(Me.CheckTool_Pen_Radio)
        Me.CheckTool_Frame.Controls.Add(Me.CheckTool_Pointer_Radio)
        Me.CheckTool_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckTool_Frame.Location = New System.Drawing.Point(8, 96)
        Me.CheckTool_Frame.Name = "CheckTool_Frame"
        Me.CheckTool_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.CheckTool_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckTool_Frame.Size = New System.Drawing.Size(90, 72)
        Me.CheckTool_Frame.TabIndex = 18
        Me.CheckTool_Frame.TabStop = False
        Me.CheckTool_Frame.Text = "確認ツール"
        '
        'CheckTool_Pen_Radio
        '
        Me.CheckTool_Pen_Radio.AutoSize = True
        Me.CheckTool_Pen_Radio.BackColor = System.Drawing.SystemColors.Control
        Me.CheckTool_Pen_Radio.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckTool_Pen_Radio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckTool_Pen_Radio.Location = New System.Drawing.Point(7, 43)
        Me.CheckTool_Pen_Radio.Name = "CheckTool_Pen_Radio"
        Me.CheckTool_Pen_Radio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckTool_Pen_Radio.Size = New System.Drawing.Size(42, 16)
        Me.CheckTool_Pen_Radio.TabIndex = 1
        Me.CheckTool_Pen_Radio.Text = "ペン"
        Me.CheckTool_Pen_Radio.UseVisualStyleBackColor = False
        '
        'CheckTool_Pointer_Radio
        '
        Me.CheckTool_Pointer_Radio.AutoSize = True
        Me.CheckTool_Pointer_Radio.BackColor = System.Drawing.SystemColors.Control
        Me.CheckTool_Pointer_Radio.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckTool_Pointer_Radio.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckTool_Pointer_Radio.Location = New System.Drawing.Point(7, 21)
        Me.CheckTool_Pointer_Radio.Name = "CheckTool_Pointer_Radio"
        Me.CheckTool_Pointer_Radio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckTool_Pointer_Radio.Size = New System.Drawing.Size(69, 16)
        Me.CheckTool_Pointer_Radio.TabIndex = 0
        Me.CheckTool_Pointer_Radio.Text = "ポインター"
        Me.CheckTool_Pointer_Radio.UseVisualStyleBackColor = False
        '
        'CutArea
        '
        Me.AcceptButton = Me.Command5
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(514, 331)
        Me.ControlBox = False
        Me.Controls.Add(Me.CheckTool_Frame)
        Me.Controls.Add(Me.OpePanel_0_PictureBox)
        Me.Controls.Add(Me.OpePanel_90_PictureBox)
        Me.Controls.Add(Me.AllAreaCmd)
        Me.Controls.Add(Me.ResetScale)
        Me.Controls.Add(Me.Command5)
        Me.Controls.Add(Me.Center)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BottomRight)
        Me.Controls.Add(Me.TopRight)
        Me.Controls.Add(Me.BottomLeft)
        Me.Controls.Add(Me.TopLeft)
        Me.Controls.Add(Me.PenIcon)
        Me.Controls.Add(Me.UpIcon)
        Me.Controls.Add(Me.DownIcon)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(145, 160)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CutArea"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "出力範囲確認"
        CType(Me.Center, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopRight, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BottomLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TopLeft, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PenIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UpIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DownIcon, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OpePanel_90_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OpePanel_0_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CheckTool_Frame.ResumeLayout(False)
        Me.CheckTool_Frame.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OpePanel_90_PictureBox As System.Windows.Forms.PictureBox
    Friend WithEvents OpePanel_0_PictureBox As System.Windows.Forms.PictureBox
    Public WithEvents CheckTool_Frame As System.Windows.Forms.GroupBox
    Public WithEvents CheckTool_Pen_Radio As System.Windows.Forms.RadioButton
    Public WithEvents CheckTool_Pointer_Radio As System.Windows.Forms.RadioButton
#End Region 
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ColorSelectDialog
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は Dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
			If Not ShapeContainer1 Is Nothing Then
				Dim i As Integer
				For i = ShapeContainer1.Shapes.Count - 1 To 0 Step -1
					ShapeContainer1.Shapes(i).Dispose()
				Next 
				ShapeContainer1.Shapes.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public WithEvents _ColorSet_8 As System.Windows.Forms.PictureBox
	Public WithEvents _ColorSet_7 As System.Windows.Forms.PictureBox
	Public WithEvents _ColorSet_6 As System.Windows.Forms.PictureBox
	Public WithEvents _ColorSet_5 As System.Windows.Forms.PictureBox
	Public WithEvents _ColorSet_4 As System.Windows.Forms.PictureBox
	Public WithEvents _ColorSet_3 As System.Windows.Forms.PictureBox
	Public WithEvents _ColorSet_2 As System.Windows.Forms.PictureBox
	Public WithEvents _ColorSet_1 As System.Windows.Forms.PictureBox
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Shape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
	Public WithEvents ColorSet As Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ColorSelectDialog))
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.Shape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me._ColorSet_8 = New System.Windows.Forms.PictureBox()
        Me._ColorSet_7 = New System.Windows.Forms.PictureBox()
        Me._ColorSet_6 = New System.Windows.Forms.PictureBox()
        Me._ColorSet_5 = New System.Windows.Forms.PictureBox()
        Me._ColorSet_4 = New System.Windows.Forms.PictureBox()
        Me._ColorSet_3 = New System.Windows.Forms.PictureBox()
        Me._ColorSet_2 = New System.Windows.Forms.PictureBox()
        Me._ColorSet_1 = New System.Windows.Forms.PictureBox()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.ColorSet = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
        CType(Me._ColorSet_8, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._ColorSet_7, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._ColorSet_6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._ColorSet_5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._ColorSet_4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._ColorSet_3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._ColorSet_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._ColorSet_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ColorSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Shape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(216, 146)
        Me.ShapeContainer1.TabIndex = 2
        Me.ShapeContainer1.TabStop = False
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.SystemColors.Window
        Me.Shape1.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Shape1.BorderWidth = 3
        Me.Shape1.FillColor = System.Drawing.Color.Black
        Me.Shape1.Location = New System.Drawing.Point(20, 25)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(41, 21)
        '
        '_ColorSet_8
        '
        Me._ColorSet_8.BackColor = System.Drawing.Color.White
        Me._ColorSet_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._ColorSet_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._ColorSet_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ColorSet.SetIndex(Me._ColorSet_8, CType(8, Short))
        Me._ColorSet_8.Location = New System.Drawing.Point(155, 65)
        Me._ColorSet_8.Name = "_ColorSet_8"
        Me._ColorSet_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ColorSet_8.Size = New System.Drawing.Size(41, 21)
        Me._ColorSet_8.TabIndex = 0
        Me._ColorSet_8.TabStop = False
        '
        '_ColorSet_7
        '
        Me._ColorSet_7.BackColor = System.Drawing.Color.Black
        Me._ColorSet_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._ColorSet_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._ColorSet_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ColorSet.SetIndex(Me._ColorSet_7, CType(7, Short))
        Me._ColorSet_7.Location = New System.Drawing.Point(110, 65)
        Me._ColorSet_7.Name = "_ColorSet_7"
        Me._ColorSet_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ColorSet_7.Size = New System.Drawing.Size(41, 21)
        Me._ColorSet_7.TabIndex = 1
        Me._ColorSet_7.TabStop = False
        '
        '_ColorSet_6
        '
        Me._ColorSet_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._ColorSet_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._ColorSet_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._ColorSet_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ColorSet.SetIndex(Me._ColorSet_6, CType(6, Short))
        Me._ColorSet_6.Location = New System.Drawing.Point(65, 65)
        Me._ColorSet_6.Name = "_ColorSet_6"
        Me._ColorSet_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ColorSet_6.Size = New System.Drawing.Size(41, 21)
        Me._ColorSet_6.TabIndex = 2
        Me._ColorSet_6.TabStop = False
        '
        '_ColorSet_5
        '
        Me._ColorSet_5.BackColor = System.Drawing.Color.Blue
        Me._ColorSet_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._ColorSet_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._ColorSet_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ColorSet.SetIndex(Me._ColorSet_5, CType(5, Short))
        Me._ColorSet_5.Location = New System.Drawing.Point(20, 65)
        Me._ColorSet_5.Name = "_ColorSet_5"
        Me._ColorSet_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ColorSet_5.Size = New System.Drawing.Size(41, 21)
        Me._ColorSet_5.TabIndex = 3
        Me._ColorSet_5.TabStop = False
        '
        '_ColorSet_4
        '
        Me._ColorSet_4.BackColor = System.Drawing.Color.Cyan
        Me._ColorSet_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._ColorSet_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._ColorSet_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ColorSet.SetIndex(Me._ColorSet_4, CType(4, Short))
        Me._ColorSet_4.Location = New System.Drawing.Point(155, 25)
        Me._ColorSet_4.Name = "_ColorSet_4"
        Me._ColorSet_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ColorSet_4.Size = New System.Drawing.Size(41, 21)
        Me._ColorSet_4.TabIndex = 4
        Me._ColorSet_4.TabStop = False
        '
        '_ColorSet_3
        '
        Me._ColorSet_3.BackColor = System.Drawing.Color.Lime
        Me._ColorSet_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._ColorSet_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._ColorSet_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ColorSet.SetIndex(Me._ColorSet_3, CType(3, Short))
        Me._ColorSet_3.Location = New System.Drawing.Point(110, 25)
        Me._ColorSet_3.Name = "_ColorSet_3"
        Me._ColorSet_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ColorSet_3.Size = New System.Drawing.Size(41, 21)
        Me._ColorSet_3.TabIndex = 5
        Me._ColorSet_3.TabStop = False
        '
        '_ColorSet_2
        '
        Me._ColorSet_2.BackColor = System.Drawing.Color.Yellow
        Me._ColorSet_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._ColorSet_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._ColorSet_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ColorSet.SetIndex(Me._ColorSet_2, CType(2, Short))
        Me._ColorSet_2.Location = New System.Drawing.Point(65, 25)
        Me._ColorSet_2.Name = "_ColorSet_2"
        Me._ColorSet_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ColorSet_2.Size = New System.Drawing.Size(41, 21)
        Me._ColorSet_2.TabIndex = 6
        Me._ColorSet_2.TabStop = False
        '
        '_ColorSet_1
        '
        Me._ColorSet_1.BackColor = System.Drawing.Color.Red
        Me._ColorSet_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._ColorSet_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._ColorSet_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ColorSet.SetIndex(Me._ColorSet_1, CType(1, Short))
        Me._ColorSet_1.Location = New System.Drawing.Point(20, 25)
        Me._ColorSet_1.Name = "_ColorSet_1"
        Me._ColorSet_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ColorSet_1.Size = New System.Drawing.Size(41, 21)
        Me._ColorSet_1.TabIndex = 7
        Me._ColorSet_1.TabStop = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(125, 105)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(71, 31)
        Me.Command2.TabIndex = 1
        Me.Command2.Text = "ｷｬﾝｾﾙ"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(20, 105)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(71, 31)
        Me.Command1.TabIndex = 0
        Me.Command1.Text = "OK"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'ColorSelectDialog
        '
        Me.AcceptButton = Me.Command1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.Command2
        Me.ClientSize = New System.Drawing.Size(216, 146)
        Me.ControlBox = False
        Me.Controls.Add(Me._ColorSet_8)
        Me.Controls.Add(Me._ColorSet_7)
        Me.Controls.Add(Me._ColorSet_6)
        Me.Controls.Add(Me._ColorSet_5)
        Me.Controls.Add(Me._ColorSet_4)
        Me.Controls.Add(Me._ColorSet_3)
        Me.Controls.Add(Me._ColorSet_2)
        Me.Controls.Add(Me._ColorSet_1)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(247, 160)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "ColorSelectDialog"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "色の設定"
        CType(Me._ColorSet_8, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._ColorSet_7, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._ColorSet_6, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._ColorSet_5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._ColorSet_4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._ColorSet_3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._ColorSet_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._ColorSet_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ColorSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class JokenKakunin
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、オブジェクト作成に必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
			Dim b As Integer
			If Not ShapeContainer2 Is Nothing Then
				For b = ShapeContainer2.Shapes.Count - 1 To 0 Step -1
					ShapeContainer2.Shapes.Item(b).Dispose()
				Next b
				ShapeContainer2.Shapes.Dispose()
			End If
			If Not ShapeContainer1 Is Nothing Then
				For b = ShapeContainer1.Shapes.Count - 1 To 0 Step -1
					ShapeContainer1.Shapes.Item(b).Dispose()
				Next b
				ShapeContainer1.Shapes.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public WithEvents UpdateParamIcon As System.Windows.Forms.PictureBox
	Public WithEvents UpdateDatabaseIcon As System.Windows.Forms.PictureBox
	Public WithEvents DatabaseWaku As Microsoft.VisualBasic.PowerPacks.RectangleShape
	Public WithEvents UpdateWaku As Microsoft.VisualBasic.PowerPacks.RectangleShape
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Command4 As System.Windows.Forms.Button
	Public WithEvents CancelWaku As Microsoft.VisualBasic.PowerPacks.RectangleShape
	Public WithEvents CancelIcon As System.Windows.Forms.PictureBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
	Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタは使って修正しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(JokenKakunin))
		Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
		Me.DatabaseWaku = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
		Me.UpdateWaku = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
		Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
		Me.CancelWaku = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.UpdateParamIcon = New System.Windows.Forms.PictureBox()
		Me.UpdateDatabaseIcon = New System.Windows.Forms.PictureBox()
		Me.Command4 = New System.Windows.Forms.Button()
		Me.CancelIcon = New System.Windows.Forms.PictureBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Frame1.SuspendLayout()
		CType(Me.UpdateParamIcon, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.UpdateDatabaseIcon, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.CancelIcon, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ShapeContainer2
		'
		Me.ShapeContainer2.Location = New System.Drawing.Point(0, 12)
		Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
		Me.ShapeContainer2.Name = "ShapeContainer2"
		Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.DatabaseWaku, Me.UpdateWaku})
		Me.ShapeContainer2.Size = New System.Drawing.Size(209, 77)
		Me.ShapeContainer2.TabIndex = 0
		Me.ShapeContainer2.TabStop = False
		'
		'DatabaseWaku
		'
		Me.DatabaseWaku.BackColor = System.Drawing.SystemColors.Window
		Me.DatabaseWaku.BorderColor = System.Drawing.SystemColors.WindowText
		Me.DatabaseWaku.FillColor = System.Drawing.Color.Black
		Me.DatabaseWaku.Location = New System.Drawing.Point(128, 11)
		Me.DatabaseWaku.Name = "DatabaseWaku"
		Me.DatabaseWaku.Size = New System.Drawing.Size(49, 49)
		Me.DatabaseWaku.Visible = False
		'
		'UpdateWaku
		'
		Me.UpdateWaku.BackColor = System.Drawing.SystemColors.Window
		Me.UpdateWaku.BorderColor = System.Drawing.SystemColors.WindowText
		Me.UpdateWaku.FillColor = System.Drawing.Color.Black
		Me.UpdateWaku.Location = New System.Drawing.Point(32, 11)
		Me.UpdateWaku.Name = "UpdateWaku"
		Me.UpdateWaku.Size = New System.Drawing.Size(49, 49)
		Me.UpdateWaku.Visible = False
		'
		'ShapeContainer1
		'
		Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
		Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
		Me.ShapeContainer1.Name = "ShapeContainer1"
		Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.CancelWaku})
		Me.ShapeContainer1.Size = New System.Drawing.Size(354, 219)
		Me.ShapeContainer1.TabIndex = 3
		Me.ShapeContainer1.TabStop = False
		'
		'CancelWaku
		'
		Me.CancelWaku.BackColor = System.Drawing.SystemColors.Window
		Me.CancelWaku.BorderColor = System.Drawing.SystemColors.WindowText
		Me.CancelWaku.FillColor = System.Drawing.Color.Black
		Me.CancelWaku.Location = New System.Drawing.Point(24, 72)
		Me.CancelWaku.Name = "CancelWaku"
		Me.CancelWaku.Size = New System.Drawing.Size(49, 49)
		Me.CancelWaku.Visible = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.UpdateParamIcon)
		Me.Frame1.Controls.Add(Me.UpdateDatabaseIcon)
		Me.Frame1.Controls.Add(Me.ShapeContainer2)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(104, 48)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(209, 89)
		Me.Frame1.TabIndex = 2
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "反映する"
		'
		'UpdateParamIcon
		'
		Me.UpdateParamIcon.Cursor = System.Windows.Forms.Cursors.Default
		Me.UpdateParamIcon.Image = CType(resources.GetObject("UpdateParamIcon.Image"), System.Drawing.Image)
		Me.UpdateParamIcon.Location = New System.Drawing.Point(40, 32)
		Me.UpdateParamIcon.Name = "UpdateParamIcon"
		Me.UpdateParamIcon.Size = New System.Drawing.Size(32, 32)
		Me.UpdateParamIcon.TabStop = False
		'
		'UpdateDatabaseIcon
		'
		Me.UpdateDatabaseIcon.Cursor = System.Windows.Forms.Cursors.Default
		Me.UpdateDatabaseIcon.Image = CType(resources.GetObject("UpdateDatabaseIcon.Image"), System.Drawing.Image)
		Me.UpdateDatabaseIcon.Location = New System.Drawing.Point(136, 32)
		Me.UpdateDatabaseIcon.Name = "UpdateDatabaseIcon"
		Me.UpdateDatabaseIcon.Size = New System.Drawing.Size(32, 32)
		Me.UpdateDatabaseIcon.TabStop = False
		'
		'Command4
		'
		Me.Command4.BackColor = System.Drawing.SystemColors.Control
		Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.Location = New System.Drawing.Point(128, 152)
		Me.Command4.Name = "Command4"
		Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command4.Size = New System.Drawing.Size(97, 49)
		Me.Command4.TabIndex = 0
		Me.Command4.Text = "OK"
		Me.Command4.UseVisualStyleBackColor = False
		'
		'CancelIcon
		'
		Me.CancelIcon.Cursor = System.Windows.Forms.Cursors.Default
		Me.CancelIcon.Image = CType(resources.GetObject("CancelIcon.Image"), System.Drawing.Image)
		Me.CancelIcon.Location = New System.Drawing.Point(32, 80)
		Me.CancelIcon.Name = "CancelIcon"
		Me.CancelIcon.Size = New System.Drawing.Size(32, 32)
		Me.CancelIcon.TabStop = False
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(16, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(320, 18)
		Me.Label1.TabIndex = 1
		Me.Label1.Text = "試し切り条件を反映しますか？"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'JokenKakunin
		'
		Me.AcceptButton = Me.Command4
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(354, 219)
		Me.ControlBox = False
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Command4)
		Me.Controls.Add(Me.CancelIcon)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.ShapeContainer1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(85, 111)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "JokenKakunin"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "カット条件設定確認"
		Me.Frame1.ResumeLayout(False)
		CType(Me.UpdateParamIcon, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.UpdateDatabaseIcon, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.CancelIcon, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class

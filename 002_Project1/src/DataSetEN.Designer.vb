<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataSetEN
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If

            Dim iSCnt As Integer
            If ShapeContainer2 Is Nothing = False Then
                For iSCnt = ShapeContainer2.Shapes.Count - 1 To 0 Step -1
                    ShapeContainer2.Shapes.Item(iSCnt).Dispose()
                Next iSCnt
                ShapeContainer2.Shapes.Dispose()
            End If

            If ShapeContainer1 Is Nothing = False Then
                For iSCnt = ShapeContainer1.Shapes.Count - 1 To 0 Step -1
                    ShapeContainer1.Shapes.Item(iSCnt).Dispose()
                Next iSCnt
                ShapeContainer1.Shapes.Dispose()
            End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'メモ: 以降のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	Private components As System.ComponentModel.IContainer
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Shape2 As Microsoft.VisualBasic.PowerPacks.RectangleShape
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents HLVR As System.Windows.Forms.Button
	Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents _Kitenpoint_0 As System.Windows.Forms.RadioButton
	Public WithEvents _Kitenpoint_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Kitenpoint_2 As System.Windows.Forms.RadioButton
	Public WithEvents _Kitenpoint_3 As System.Windows.Forms.RadioButton
	Public WithEvents _Kitenpoint_4 As System.Windows.Forms.RadioButton
	Public WithEvents Shape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
	Public WithEvents kitenset As System.Windows.Forms.GroupBox
	Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
	Public WithEvents SSTab1 As System.Windows.Forms.TabControl
	Public WithEvents Kitenpoint As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
	Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
	'メモ: 以降のプロシージャを変更する場合の修正方法
	'Windows フォーム デザイナを使用して行ってください。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.Shape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.Shape2 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.HLVR = New System.Windows.Forms.Button()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.kitenset = New System.Windows.Forms.GroupBox()
        Me._Kitenpoint_0 = New System.Windows.Forms.RadioButton()
        Me._Kitenpoint_1 = New System.Windows.Forms.RadioButton()
        Me._Kitenpoint_2 = New System.Windows.Forms.RadioButton()
        Me._Kitenpoint_3 = New System.Windows.Forms.RadioButton()
        Me._Kitenpoint_4 = New System.Windows.Forms.RadioButton()
        Me.Kitenpoint = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.kitenset.SuspendLayout()
        CType(Me.Kitenpoint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Enabled = False
        Me.ShapeContainer2.Location = New System.Drawing.Point(0, 12)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Shape1})
        Me.ShapeContainer2.Size = New System.Drawing.Size(141, 79)
        Me.ShapeContainer2.TabIndex = 5
        Me.ShapeContainer2.TabStop = False
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.SystemColors.Window
        Me.Shape1.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Shape1.Enabled = False
        Me.Shape1.FillColor = System.Drawing.Color.Black
        Me.Shape1.Location = New System.Drawing.Point(24, 11)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(93, 51)
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Enabled = False
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Shape2})
        Me.ShapeContainer1.Size = New System.Drawing.Size(315, 110)
        Me.ShapeContainer1.TabIndex = 6
        Me.ShapeContainer1.TabStop = False
        '
        'Shape2
        '
        Me.Shape2.BackColor = System.Drawing.SystemColors.Window
        Me.Shape2.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Shape2.Enabled = False
        Me.Shape2.FillColor = System.Drawing.Color.Black
        Me.Shape2.Location = New System.Drawing.Point(16, 1)
        Me.Shape2.Name = "Shape2"
        Me.Shape2.Size = New System.Drawing.Size(83, 76)
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(184, 140)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(80, 30)
        Me.Command2.TabIndex = 2
        Me.Command2.Text = "ｷｬﾝｾﾙ"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(56, 140)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(80, 30)
        Me.Command1.TabIndex = 1
        Me.Command1.Text = "OK"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(0, 0)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(323, 136)
        Me.SSTab1.TabIndex = 0
        Me.SSTab1.TabStop = False
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.Label1)
        Me._SSTab1_TabPage0.Controls.Add(Me.Label2)
        Me._SSTab1_TabPage0.Controls.Add(Me.Label3)
        Me._SSTab1_TabPage0.Controls.Add(Me.Text2)
        Me._SSTab1_TabPage0.Controls.Add(Me.Text1)
        Me._SSTab1_TabPage0.Controls.Add(Me.HLVR)
        Me._SSTab1_TabPage0.Controls.Add(Me.ShapeContainer1)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(315, 110)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "率設定"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(112, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(43, 18)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(16, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(38, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Label2"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(272, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "倍"
        '
        'Text2
        '
        Me.Text2.BackColor = System.Drawing.SystemColors.Window
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(200, 62)
        Me.Text2.MaxLength = 0
        Me.Text2.Multiline = True
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(65, 27)
        Me.Text2.TabIndex = 1
        Me.Text2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Text1
        '
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(160, 7)
        Me.Text1.MaxLength = 0
        Me.Text1.Multiline = True
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(104, 27)
        Me.Text1.TabIndex = 0
        Me.Text1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'HLVR
        '
        Me.HLVR.BackColor = System.Drawing.SystemColors.Control
        Me.HLVR.Cursor = System.Windows.Forms.Cursors.Default
        Me.HLVR.ForeColor = System.Drawing.SystemColors.ControlText
        Me.HLVR.Location = New System.Drawing.Point(130, 62)
        Me.HLVR.Name = "HLVR"
        Me.HLVR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HLVR.Size = New System.Drawing.Size(56, 26)
        Me.HLVR.TabIndex = 3
        Me.HLVR.TabStop = False
        Me.HLVR.Text = "横幅"
        Me.HLVR.UseVisualStyleBackColor = False
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Controls.Add(Me.kitenset)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(315, 110)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "基点設定"
        '
        'kitenset
        '
        Me.kitenset.BackColor = System.Drawing.SystemColors.Control
        Me.kitenset.Controls.Add(Me._Kitenpoint_0)
        Me.kitenset.Controls.Add(Me._Kitenpoint_1)
        Me.kitenset.Controls.Add(Me._Kitenpoint_2)
        Me.kitenset.Controls.Add(Me._Kitenpoint_3)
        Me.kitenset.Controls.Add(Me._Kitenpoint_4)
        Me.kitenset.Controls.Add(Me.ShapeContainer2)
        Me.kitenset.ForeColor = System.Drawing.SystemColors.ControlText
        Me.kitenset.Location = New System.Drawing.Point(88, 7)
        Me.kitenset.Name = "kitenset"
        Me.kitenset.Padding = New System.Windows.Forms.Padding(0)
        Me.kitenset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.kitenset.Size = New System.Drawing.Size(141, 91)
        Me.kitenset.TabIndex = 0
        Me.kitenset.TabStop = False
        Me.kitenset.Text = "基点の設定"
        Me.kitenset.Visible = False
        '
        '_Kitenpoint_0
        '
        Me._Kitenpoint_0.BackColor = System.Drawing.SystemColors.Control
        Me._Kitenpoint_0.Checked = True
        Me._Kitenpoint_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Kitenpoint_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Kitenpoint.SetIndex(Me._Kitenpoint_0, CType(0, Short))
        Me._Kitenpoint_0.Location = New System.Drawing.Point(15, 70)
        Me._Kitenpoint_0.Name = "_Kitenpoint_0"
        Me._Kitenpoint_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Kitenpoint_0.Size = New System.Drawing.Size(16, 18)
        Me._Kitenpoint_0.TabIndex = 4
        Me._Kitenpoint_0.TabStop = True
        Me._Kitenpoint_0.UseVisualStyleBackColor = False
        '
        '_Kitenpoint_1
        '
        Me._Kitenpoint_1.BackColor = System.Drawing.SystemColors.Control
        Me._Kitenpoint_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Kitenpoint_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Kitenpoint.SetIndex(Me._Kitenpoint_1, CType(1, Short))
        Me._Kitenpoint_1.Location = New System.Drawing.Point(15, 20)
        Me._Kitenpoint_1.Name = "_Kitenpoint_1"
        Me._Kitenpoint_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Kitenpoint_1.Size = New System.Drawing.Size(16, 18)
        Me._Kitenpoint_1.TabIndex = 3
        Me._Kitenpoint_1.UseVisualStyleBackColor = False
        '
        '_Kitenpoint_2
        '
        Me._Kitenpoint_2.BackColor = System.Drawing.SystemColors.Control
        Me._Kitenpoint_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Kitenpoint_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Kitenpoint.SetIndex(Me._Kitenpoint_2, CType(2, Short))
        Me._Kitenpoint_2.Location = New System.Drawing.Point(112, 20)
        Me._Kitenpoint_2.Name = "_Kitenpoint_2"
        Me._Kitenpoint_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Kitenpoint_2.Size = New System.Drawing.Size(16, 18)
        Me._Kitenpoint_2.TabIndex = 2
        Me._Kitenpoint_2.UseVisualStyleBackColor = False
        '
        '_Kitenpoint_3
        '
        Me._Kitenpoint_3.BackColor = System.Drawing.SystemColors.Control
        Me._Kitenpoint_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Kitenpoint_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Kitenpoint.SetIndex(Me._Kitenpoint_3, CType(3, Short))
        Me._Kitenpoint_3.Location = New System.Drawing.Point(112, 70)
        Me._Kitenpoint_3.Name = "_Kitenpoint_3"
        Me._Kitenpoint_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Kitenpoint_3.Size = New System.Drawing.Size(16, 18)
        Me._Kitenpoint_3.TabIndex = 1
        Me._Kitenpoint_3.UseVisualStyleBackColor = False
        '
        '_Kitenpoint_4
        '
        Me._Kitenpoint_4.BackColor = System.Drawing.SystemColors.Control
        Me._Kitenpoint_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Kitenpoint_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Kitenpoint.SetIndex(Me._Kitenpoint_4, CType(4, Short))
        Me._Kitenpoint_4.Location = New System.Drawing.Point(64, 40)
        Me._Kitenpoint_4.Name = "_Kitenpoint_4"
        Me._Kitenpoint_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Kitenpoint_4.Size = New System.Drawing.Size(16, 18)
        Me._Kitenpoint_4.TabIndex = 0
        Me._Kitenpoint_4.UseVisualStyleBackColor = False
        '
        'DataSetEN
        '
        Me.AcceptButton = Me.Command1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.Command2
        Me.ClientSize = New System.Drawing.Size(324, 174)
        Me.ControlBox = False
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.SSTab1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(221, 305)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DataSetEN"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "拡大縮小"
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me._SSTab1_TabPage0.PerformLayout()
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.kitenset.ResumeLayout(False)
        CType(Me.Kitenpoint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class DataSetKiten
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
            If Not ShapeContainer1 Is Nothing Then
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
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents _Kitenpoint_0 As System.Windows.Forms.RadioButton
    Public WithEvents _Kitenpoint_1 As System.Windows.Forms.RadioButton
    Public WithEvents _Kitenpoint_2 As System.Windows.Forms.RadioButton
    Public WithEvents _Kitenpoint_3 As System.Windows.Forms.RadioButton
    Public WithEvents _Kitenpoint_4 As System.Windows.Forms.RadioButton
    Public WithEvents Shape1 As Microsoft.VisualBasic.PowerPacks.RectangleShape
    Public WithEvents kitenset As System.Windows.Forms.GroupBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Kitenpoint As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.Shape1 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.kitenset = New System.Windows.Forms.GroupBox()
        Me._Kitenpoint_0 = New System.Windows.Forms.RadioButton()
        Me._Kitenpoint_1 = New System.Windows.Forms.RadioButton()
        Me._Kitenpoint_2 = New System.Windows.Forms.RadioButton()
        Me._Kitenpoint_3 = New System.Windows.Forms.RadioButton()
        Me._Kitenpoint_4 = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Kitenpoint = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.kitenset.SuspendLayout()
        CType(Me.Kitenpoint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Enabled = False
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 12)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Shape1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(133, 79)
        Me.ShapeContainer1.TabIndex = 5
        Me.ShapeContainer1.TabStop = False
        '
        'Shape1
        '
        Me.Shape1.BackColor = System.Drawing.SystemColors.Window
        Me.Shape1.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Shape1.Enabled = False
        Me.Shape1.FillColor = System.Drawing.Color.Black
        Me.Shape1.Location = New System.Drawing.Point(20, 12)
        Me.Shape1.Name = "Shape1"
        Me.Shape1.Size = New System.Drawing.Size(96, 51)
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(40, 120)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(64, 30)
        Me.Command1.TabIndex = 2
        Me.Command1.Text = "OK"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(150, 120)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(64, 30)
        Me.Command2.TabIndex = 3
        Me.Command2.Text = "ｷｬﾝｾﾙ"
        Me.Command2.UseVisualStyleBackColor = False
        '
        'Text1
        '
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(35, 30)
        Me.Text1.MaxLength = 0
        Me.Text1.Multiline = True
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(76, 27)
        Me.Text1.TabIndex = 0
        Me.Text1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Text2
        '
        Me.Text2.BackColor = System.Drawing.SystemColors.Window
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(35, 70)
        Me.Text2.MaxLength = 0
        Me.Text2.Multiline = True
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(76, 27)
        Me.Text2.TabIndex = 1
        Me.Text2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'kitenset
        '
        Me.kitenset.BackColor = System.Drawing.SystemColors.Control
        Me.kitenset.Controls.Add(Me._Kitenpoint_0)
        Me.kitenset.Controls.Add(Me._Kitenpoint_1)
        Me.kitenset.Controls.Add(Me._Kitenpoint_2)
        Me.kitenset.Controls.Add(Me._Kitenpoint_3)
        Me.kitenset.Controls.Add(Me._Kitenpoint_4)
        Me.kitenset.Controls.Add(Me.ShapeContainer1)
        Me.kitenset.ForeColor = System.Drawing.SystemColors.ControlText
        Me.kitenset.Location = New System.Drawing.Point(120, 15)
        Me.kitenset.Name = "kitenset"
        Me.kitenset.Padding = New System.Windows.Forms.Padding(0)
        Me.kitenset.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.kitenset.Size = New System.Drawing.Size(133, 91)
        Me.kitenset.TabIndex = 4
        Me.kitenset.TabStop = False
        Me.kitenset.Text = "基点の設定"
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
        Me._Kitenpoint_0.TabIndex = 0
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
        Me._Kitenpoint_1.TabIndex = 1
        Me._Kitenpoint_1.UseVisualStyleBackColor = False
        '
        '_Kitenpoint_2
        '
        Me._Kitenpoint_2.BackColor = System.Drawing.SystemColors.Control
        Me._Kitenpoint_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Kitenpoint_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Kitenpoint.SetIndex(Me._Kitenpoint_2, CType(2, Short))
        Me._Kitenpoint_2.Location = New System.Drawing.Point(110, 20)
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
        Me._Kitenpoint_3.Location = New System.Drawing.Point(110, 70)
        Me._Kitenpoint_3.Name = "_Kitenpoint_3"
        Me._Kitenpoint_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Kitenpoint_3.Size = New System.Drawing.Size(16, 18)
        Me._Kitenpoint_3.TabIndex = 3
        Me._Kitenpoint_3.UseVisualStyleBackColor = False
        '
        '_Kitenpoint_4
        '
        Me._Kitenpoint_4.BackColor = System.Drawing.SystemColors.Control
        Me._Kitenpoint_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Kitenpoint_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Kitenpoint.SetIndex(Me._Kitenpoint_4, CType(4, Short))
        Me._Kitenpoint_4.Location = New System.Drawing.Point(60, 40)
        Me._Kitenpoint_4.Name = "_Kitenpoint_4"
        Me._Kitenpoint_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Kitenpoint_4.Size = New System.Drawing.Size(16, 18)
        Me._Kitenpoint_4.TabIndex = 4
        Me._Kitenpoint_4.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(5, 35)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(12, 12)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "X"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(5, 75)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(12, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "Y"
        '
        'DataSetKiten
        '
        Me.AcceptButton = Me.Command1
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.Command2
        Me.ClientSize = New System.Drawing.Size(260, 155)
        Me.ControlBox = False
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.kitenset)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(407, 139)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DataSetKiten"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "基点設定"
        Me.kitenset.ResumeLayout(False)
        CType(Me.Kitenpoint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MachineInfoDialog
  Inherits System.Windows.Forms.Form

  'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    Try
      If disposing AndAlso components IsNot Nothing Then
        components.Dispose()
      End If
    Finally
      MyBase.Dispose(disposing)
    End Try
  End Sub

  'Windows フォーム デザイナーで必要です。
  Private components As System.ComponentModel.IContainer

  'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
  'Windows フォーム デザイナーを使用して修正できます。  
  'コード エディタを使って修正しないでください。
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Me.Tool_GroupBox = New System.Windows.Forms.GroupBox()
    Me.Unit5UnitKind_Label = New System.Windows.Forms.Label()
    Me.Unit4UnitKind_Label = New System.Windows.Forms.Label()
    Me.Unit3UnitKind_Label = New System.Windows.Forms.Label()
    Me.Unit2UnitKind_Label = New System.Windows.Forms.Label()
    Me.Unit1UnitKind_Label = New System.Windows.Forms.Label()
    Me.Unit5Tool_Label = New System.Windows.Forms.Label()
    Me.Unit4Tool_Label = New System.Windows.Forms.Label()
    Me.Unit3Tool_Label = New System.Windows.Forms.Label()
    Me.Unit2Tool_Label = New System.Windows.Forms.Label()
    Me.Unit5_Label = New System.Windows.Forms.Label()
    Me.Unit4_Label = New System.Windows.Forms.Label()
    Me.Unit3_Label = New System.Windows.Forms.Label()
    Me.Unit2_Label = New System.Windows.Forms.Label()
    Me.Unit1Tool_Label = New System.Windows.Forms.Label()
    Me.Unit1_Label = New System.Windows.Forms.Label()
    Me.Tool_Picture = New System.Windows.Forms.PictureBox()
    Me.Work_GroupBox = New System.Windows.Forms.GroupBox()
    Me.WorkThicknessUnit_Label = New System.Windows.Forms.Label()
    Me.WorkThicknessNum_Label = New System.Windows.Forms.Label()
    Me.WorkThickness_Label = New System.Windows.Forms.Label()
    Me.ReLoad_Button = New System.Windows.Forms.Button()
    Me.OK_Button = New System.Windows.Forms.Button()
    Me.Err_Picture = New System.Windows.Forms.PictureBox()
    Me.Err_Label = New System.Windows.Forms.Label()
    Me.Tool_GroupBox.SuspendLayout()
    CType(Me.Tool_Picture, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.Work_GroupBox.SuspendLayout()
    CType(Me.Err_Picture, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Tool_GroupBox
    '
    Me.Tool_GroupBox.Controls.Add(Me.Unit5UnitKind_Label)
    Me.Tool_GroupBox.Controls.Add(Me.Unit4UnitKind_Label)
    Me.Tool_GroupBox.Controls.Add(Me.Unit3UnitKind_Label)
    Me.Tool_GroupBox.Controls.Add(Me.Unit2UnitKind_Label)
    Me.Tool_GroupBox.Controls.Add(Me.Unit1UnitKind_Label)
    Me.Tool_GroupBox.Controls.Add(Me.Unit5Tool_Label)
    Me.Tool_GroupBox.Controls.Add(Me.Unit4Tool_Label)
    Me.Tool_GroupBox.Controls.Add(Me.Unit3Tool_Label)
    Me.Tool_GroupBox.Controls.Add(Me.Unit2Tool_Label)
    Me.Tool_GroupBox.Controls.Add(Me.Unit5_Label)
    Me.Tool_GroupBox.Controls.Add(Me.Unit4_Label)
    Me.Tool_GroupBox.Controls.Add(Me.Unit3_Label)
    Me.Tool_GroupBox.Controls.Add(Me.Unit2_Label)
    Me.Tool_GroupBox.Controls.Add(Me.Unit1Tool_Label)
    Me.Tool_GroupBox.Controls.Add(Me.Unit1_Label)
    Me.Tool_GroupBox.Controls.Add(Me.Tool_Picture)
    Me.Tool_GroupBox.Location = New System.Drawing.Point(12, 12)
    Me.Tool_GroupBox.Name = "Tool_GroupBox"
    Me.Tool_GroupBox.Size = New System.Drawing.Size(420, 230)
    Me.Tool_GroupBox.TabIndex = 0
    Me.Tool_GroupBox.TabStop = False
    Me.Tool_GroupBox.Text = "GroupBox1"
    '
    'Unit5UnitKind_Label
    '
    Me.Unit5UnitKind_Label.Location = New System.Drawing.Point(334, 95)
    Me.Unit5UnitKind_Label.Name = "Unit5UnitKind_Label"
    Me.Unit5UnitKind_Label.Size = New System.Drawing.Size(65, 40)
    Me.Unit5UnitKind_Label.TabIndex = 19
    '
    'Unit4UnitKind_Label
    '
    Me.Unit4UnitKind_Label.Location = New System.Drawing.Point(258, 95)
    Me.Unit4UnitKind_Label.Name = "Unit4UnitKind_Label"
    Me.Unit4UnitKind_Label.Size = New System.Drawing.Size(65, 40)
    Me.Unit4UnitKind_Label.TabIndex = 18
    '
    'Unit3UnitKind_Label
    '
    Me.Unit3UnitKind_Label.Location = New System.Drawing.Point(182, 95)
    Me.Unit3UnitKind_Label.Name = "Unit3UnitKind_Label"
    Me.Unit3UnitKind_Label.Size = New System.Drawing.Size(65, 40)
    Me.Unit3UnitKind_Label.TabIndex = 17
    '
    'Unit2UnitKind_Label
    '
    Me.Unit2UnitKind_Label.Location = New System.Drawing.Point(106, 95)
    Me.Unit2UnitKind_Label.Name = "Unit2UnitKind_Label"
    Me.Unit2UnitKind_Label.Size = New System.Drawing.Size(65, 40)
    Me.Unit2UnitKind_Label.TabIndex = 16
    '
    'Unit1UnitKind_Label
    '
    Me.Unit1UnitKind_Label.Location = New System.Drawing.Point(30, 95)
    Me.Unit1UnitKind_Label.Name = "Unit1UnitKind_Label"
    Me.Unit1UnitKind_Label.Size = New System.Drawing.Size(65, 40)
    Me.Unit1UnitKind_Label.TabIndex = 15
    '
    'Unit5Tool_Label
    '
    Me.Unit5Tool_Label.Location = New System.Drawing.Point(334, 150)
    Me.Unit5Tool_Label.Name = "Unit5Tool_Label"
    Me.Unit5Tool_Label.Size = New System.Drawing.Size(65, 65)
    Me.Unit5Tool_Label.TabIndex = 14
    '
    'Unit4Tool_Label
    '
    Me.Unit4Tool_Label.Location = New System.Drawing.Point(258, 150)
    Me.Unit4Tool_Label.Name = "Unit4Tool_Label"
    Me.Unit4Tool_Label.Size = New System.Drawing.Size(65, 65)
    Me.Unit4Tool_Label.TabIndex = 13
    '
    'Unit3Tool_Label
    '
    Me.Unit3Tool_Label.Location = New System.Drawing.Point(182, 150)
    Me.Unit3Tool_Label.Name = "Unit3Tool_Label"
    Me.Unit3Tool_Label.Size = New System.Drawing.Size(65, 65)
    Me.Unit3Tool_Label.TabIndex = 12
    '
    'Unit2Tool_Label
    '
    Me.Unit2Tool_Label.Location = New System.Drawing.Point(106, 150)
    Me.Unit2Tool_Label.Name = "Unit2Tool_Label"
    Me.Unit2Tool_Label.Size = New System.Drawing.Size(65, 65)
    Me.Unit2Tool_Label.TabIndex = 11
    '
    'Unit5_Label
    '
    Me.Unit5_Label.Location = New System.Drawing.Point(334, 25)
    Me.Unit5_Label.Name = "Unit5_Label"
    Me.Unit5_Label.Size = New System.Drawing.Size(65, 30)
    Me.Unit5_Label.TabIndex = 10
    Me.Unit5_Label.Text = "Unit5"
    '
    'Unit4_Label
    '
    Me.Unit4_Label.Location = New System.Drawing.Point(258, 25)
    Me.Unit4_Label.Name = "Unit4_Label"
    Me.Unit4_Label.Size = New System.Drawing.Size(65, 30)
    Me.Unit4_Label.TabIndex = 9
    Me.Unit4_Label.Text = "Unit4"
    '
    'Unit3_Label
    '
    Me.Unit3_Label.Location = New System.Drawing.Point(182, 25)
    Me.Unit3_Label.Name = "Unit3_Label"
    Me.Unit3_Label.Size = New System.Drawing.Size(65, 30)
    Me.Unit3_Label.TabIndex = 8
    Me.Unit3_Label.Text = "Unit3"
    '
    'Unit2_Label
    '
    Me.Unit2_Label.Location = New System.Drawing.Point(106, 25)
    Me.Unit2_Label.Name = "Unit2_Label"
    Me.Unit2_Label.Size = New System.Drawing.Size(65, 30)
    Me.Unit2_Label.TabIndex = 7
    Me.Unit2_Label.Text = "Unit2"
    '
    'Unit1Tool_Label
    '
    Me.Unit1Tool_Label.Location = New System.Drawing.Point(30, 150)
    Me.Unit1Tool_Label.Name = "Unit1Tool_Label"
    Me.Unit1Tool_Label.Size = New System.Drawing.Size(65, 65)
    Me.Unit1Tool_Label.TabIndex = 6
    '
    'Unit1_Label
    '
    Me.Unit1_Label.Location = New System.Drawing.Point(30, 25)
    Me.Unit1_Label.Name = "Unit1_Label"
    Me.Unit1_Label.Size = New System.Drawing.Size(65, 30)
    Me.Unit1_Label.TabIndex = 6
    Me.Unit1_Label.Text = "Unit1"
    '
    'Tool_Picture
    '
    Me.Tool_Picture.Image = My.Resources.MachineInfoDialog_Tool
    Me.Tool_Picture.InitialImage = Nothing
    Me.Tool_Picture.Location = New System.Drawing.Point(14, 14)
    Me.Tool_Picture.Name = "Tool_Picture"
    Me.Tool_Picture.Size = New System.Drawing.Size(400, 210)
    Me.Tool_Picture.TabIndex = 0
    Me.Tool_Picture.TabStop = False
    '
    'Work_GroupBox
    '
    Me.Work_GroupBox.Controls.Add(Me.WorkThicknessUnit_Label)
    Me.Work_GroupBox.Controls.Add(Me.WorkThicknessNum_Label)
    Me.Work_GroupBox.Controls.Add(Me.WorkThickness_Label)
    Me.Work_GroupBox.Location = New System.Drawing.Point(12, 248)
    Me.Work_GroupBox.Name = "Work_GroupBox"
    Me.Work_GroupBox.Size = New System.Drawing.Size(420, 50)
    Me.Work_GroupBox.TabIndex = 1
    Me.Work_GroupBox.TabStop = False
    Me.Work_GroupBox.Text = "GroupBox2"
    '
    'WorkThicknessUnit_Label
    '
    Me.WorkThicknessUnit_Label.Location = New System.Drawing.Point(156, 16)
    Me.WorkThicknessUnit_Label.Name = "WorkThicknessUnit_Label"
    Me.WorkThicknessUnit_Label.Size = New System.Drawing.Size(35, 27)
    Me.WorkThicknessUnit_Label.TabIndex = 9
    Me.WorkThicknessUnit_Label.Text = "mm"
    '
    'WorkThicknessNum_Label
    '
    Me.WorkThicknessNum_Label.Location = New System.Drawing.Point(115, 16)
    Me.WorkThicknessNum_Label.Name = "WorkThicknessNum_Label"
    Me.WorkThicknessNum_Label.Size = New System.Drawing.Size(35, 27)
    Me.WorkThicknessNum_Label.TabIndex = 8
    Me.WorkThicknessNum_Label.Text = "0"
    '
    'WorkThickness_Label
    '
    Me.WorkThickness_Label.Location = New System.Drawing.Point(16, 16)
    Me.WorkThickness_Label.Name = "WorkThickness_Label"
    Me.WorkThickness_Label.Size = New System.Drawing.Size(80, 27)
    Me.WorkThickness_Label.TabIndex = 7
    Me.WorkThickness_Label.Text = "ワーク厚"
    '
    'ReLoad_Button
    '
    Me.ReLoad_Button.Location = New System.Drawing.Point(473, 26)
    Me.ReLoad_Button.Name = "ReLoad_Button"
    Me.ReLoad_Button.Size = New System.Drawing.Size(150, 50)
    Me.ReLoad_Button.TabIndex = 2
    Me.ReLoad_Button.Text = "Button1"
    Me.ReLoad_Button.UseVisualStyleBackColor = True
    '
    'OK_Button
    '
    Me.OK_Button.Location = New System.Drawing.Point(473, 248)
    Me.OK_Button.Name = "OK_Button"
    Me.OK_Button.Size = New System.Drawing.Size(150, 50)
    Me.OK_Button.TabIndex = 3
    Me.OK_Button.Text = "Button2"
    Me.OK_Button.UseVisualStyleBackColor = True
    '
    'Err_Picture
    '
    Me.Err_Picture.Image = My.Resources.MachineInfoDialog_ErrIcon
    Me.Err_Picture.Location = New System.Drawing.Point(473, 82)
    Me.Err_Picture.Name = "Err_Picture"
    Me.Err_Picture.Size = New System.Drawing.Size(50, 50)
    Me.Err_Picture.TabIndex = 4
    Me.Err_Picture.TabStop = False
    '
    'Err_Label
    '
    Me.Err_Label.Location = New System.Drawing.Point(529, 82)
    Me.Err_Label.Name = "Err_Label"
    Me.Err_Label.Size = New System.Drawing.Size(94, 50)
    Me.Err_Label.TabIndex = 5
    Me.Err_Label.Text = "最新情報　　　　取得できません"
    '
    'MachineInfoDialog
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.ClientSize = New System.Drawing.Size(654, 306)
    Me.Controls.Add(Me.Err_Label)
    Me.Controls.Add(Me.Err_Picture)
    Me.Controls.Add(Me.OK_Button)
    Me.Controls.Add(Me.ReLoad_Button)
    Me.Controls.Add(Me.Work_GroupBox)
    Me.Controls.Add(Me.Tool_GroupBox)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "MachineInfoDialog"
    Me.Text = "MachineInfoDialog"
    Me.Tool_GroupBox.ResumeLayout(False)
    CType(Me.Tool_Picture, System.ComponentModel.ISupportInitialize).EndInit()
    Me.Work_GroupBox.ResumeLayout(False)
    CType(Me.Err_Picture, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Tool_GroupBox As System.Windows.Forms.GroupBox
  Friend WithEvents Tool_Picture As System.Windows.Forms.PictureBox
  Friend WithEvents Work_GroupBox As System.Windows.Forms.GroupBox
  Friend WithEvents ReLoad_Button As System.Windows.Forms.Button
  Friend WithEvents OK_Button As System.Windows.Forms.Button
  Friend WithEvents Err_Picture As System.Windows.Forms.PictureBox
  Friend WithEvents Err_Label As System.Windows.Forms.Label
  Friend WithEvents Unit5Tool_Label As System.Windows.Forms.Label
  Friend WithEvents Unit4Tool_Label As System.Windows.Forms.Label
  Friend WithEvents Unit3Tool_Label As System.Windows.Forms.Label
  Friend WithEvents Unit2Tool_Label As System.Windows.Forms.Label
  Friend WithEvents Unit5_Label As System.Windows.Forms.Label
  Friend WithEvents Unit4_Label As System.Windows.Forms.Label
  Friend WithEvents Unit3_Label As System.Windows.Forms.Label
  Friend WithEvents Unit2_Label As System.Windows.Forms.Label
  Friend WithEvents Unit1Tool_Label As System.Windows.Forms.Label
  Friend WithEvents Unit1_Label As System.Windows.Forms.Label
  Friend WithEvents WorkThicknessUnit_Label As System.Windows.Forms.Label
  Friend WithEvents WorkThicknessNum_Label As System.Windows.Forms.Label
  Friend WithEvents WorkThickness_Label As System.Windows.Forms.Label
  Friend WithEvents Unit5UnitKind_Label As System.Windows.Forms.Label
  Friend WithEvents Unit4UnitKind_Label As System.Windows.Forms.Label
  Friend WithEvents Unit3UnitKind_Label As System.Windows.Forms.Label
  Friend WithEvents Unit2UnitKind_Label As System.Windows.Forms.Label
  Friend WithEvents Unit1UnitKind_Label As System.Windows.Forms.Label

End Class

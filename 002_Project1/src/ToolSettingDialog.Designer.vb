<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ToolSettingDialog
    Inherits System.Windows.Forms.Form

    'フォーム;がコンポ?トの一覧をクリーンアップするために dispose をオーバ?ライドします。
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

    'Windows フォ?ム デザイナ?で必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシ?ジャはWindows フォ?ム デザイナ?で必要です。
    'Windows フォ?ム デザイナ?を使用して変更できます。  
    'コード エディ?で変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolSPNoHeadline_Label = New System.Windows.Forms.Label()
        Me.ToolNameHeadline_Label = New System.Windows.Forms.Label()
        Me.ToolSPNo1_Label = New System.Windows.Forms.Label()
        Me.ToolSPNo2_Label = New System.Windows.Forms.Label()
        Me.ToolSPNo3_Label = New System.Windows.Forms.Label()
        Me.ToolSPNo4_Label = New System.Windows.Forms.Label()
        Me.ToolSPNo5_Label = New System.Windows.Forms.Label()
        Me.ToolSPNo6_Label = New System.Windows.Forms.Label()
        Me.ToolName1_ComboBox = New System.Windows.Forms.ComboBox()
        Me.ToolName2_ComboBox = New System.Windows.Forms.ComboBox()
        Me.ToolName3_ComboBox = New System.Windows.Forms.ComboBox()
        Me.ToolName4_ComboBox = New System.Windows.Forms.ComboBox()
        Me.ToolName5_ComboBox = New System.Windows.Forms.ComboBox()
        Me.ToolName6_ComboBox = New System.Windows.Forms.ComboBox()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.UnitName6_ComboBox = New System.Windows.Forms.ComboBox()
        Me.UnitName5_ComboBox = New System.Windows.Forms.ComboBox()
        Me.UnitName4_ComboBox = New System.Windows.Forms.ComboBox()
        Me.UnitName3_ComboBox = New System.Windows.Forms.ComboBox()
        Me.UnitName2_ComboBox = New System.Windows.Forms.ComboBox()
        Me.UnitName1_ComboBox = New System.Windows.Forms.ComboBox()
        Me.UnitNameHeadline_Label = New System.Windows.Forms.Label()
        Me.UnitName7_ComboBox = New System.Windows.Forms.ComboBox()
        Me.ToolName7_ComboBox = New System.Windows.Forms.ComboBox()
        Me.ToolSPNo7_Label = New System.Windows.Forms.Label()
        Me.UnitName8_ComboBox = New System.Windows.Forms.ComboBox()
        Me.ToolName8_ComboBox = New System.Windows.Forms.ComboBox()
        Me.ToolSPNo8_Label = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ToolSPNoHeadline_Label
        '
        Me.ToolSPNoHeadline_Label.AutoSize = True
        Me.ToolSPNoHeadline_Label.Location = New System.Drawing.Point(21, 20)
        Me.ToolSPNoHeadline_Label.Name = "ToolSPNoHeadline_Label"
        Me.ToolSPNoHeadline_Label.Size = New System.Drawing.Size(55, 12)
        Me.ToolSPNoHeadline_Label.TabIndex = 0
        Me.ToolSPNoHeadline_Label.Text = "ToolSPNo"
        '
        'ToolNameHeadline_Label
        '
        Me.ToolNameHeadline_Label.AutoSize = True
        Me.ToolNameHeadline_Label.Location = New System.Drawing.Point(210, 20)
        Me.ToolNameHeadline_Label.Name = "ToolNameHeadline_Label"
        Me.ToolNameHeadline_Label.Size = New System.Drawing.Size(56, 12)
        Me.ToolNameHeadline_Label.TabIndex = 0
        Me.ToolNameHeadline_Label.Text = "ToolName"
        '
        'ToolSPNo1_Label
        '
        Me.ToolSPNo1_Label.AutoSize = True
        Me.ToolSPNo1_Label.Location = New System.Drawing.Point(48, 51)
        Me.ToolSPNo1_Label.Name = "ToolSPNo1_Label"
        Me.ToolSPNo1_Label.Size = New System.Drawing.Size(11, 12)
        Me.ToolSPNo1_Label.TabIndex = 0
        Me.ToolSPNo1_Label.Text = "1"
        '
        'ToolSPNo2_Label
        '
        Me.ToolSPNo2_Label.AutoSize = True
        Me.ToolSPNo2_Label.Location = New System.Drawing.Point(48, 77)
        Me.ToolSPNo2_Label.Name = "ToolSPNo2_Label"
        Me.ToolSPNo2_Label.Size = New System.Drawing.Size(11, 12)
        Me.ToolSPNo2_Label.TabIndex = 0
        Me.ToolSPNo2_Label.Text = "2"
        '
        'ToolSPNo3_Label
        '
        Me.ToolSPNo3_Label.AutoSize = True
        Me.ToolSPNo3_Label.Location = New System.Drawing.Point(48, 103)
        Me.ToolSPNo3_Label.Name = "ToolSPNo3_Label"
        Me.ToolSPNo3_Label.Size = New System.Drawing.Size(11, 12)
        Me.ToolSPNo3_Label.TabIndex = 0
        Me.ToolSPNo3_Label.Text = "3"
        '
        'ToolSPNo4_Label
        '
        Me.ToolSPNo4_Label.AutoSize = True
        Me.ToolSPNo4_Label.Location = New System.Drawing.Point(48, 129)
        Me.ToolSPNo4_Label.Name = "ToolSPNo4_Label"
        Me.ToolSPNo4_Label.Size = New System.Drawing.Size(11, 12)
        Me.ToolSPNo4_Label.TabIndex = 0
        Me.ToolSPNo4_Label.Text = "4"
        '
        'ToolSPNo5_Label
        '
        Me.ToolSPNo5_Label.AutoSize = True
        Me.ToolSPNo5_Label.Location = New System.Drawing.Point(48, 155)
        Me.ToolSPNo5_Label.Name = "ToolSPNo5_Label"
        Me.ToolSPNo5_Label.Size = New System.Drawing.Size(11, 12)
        Me.ToolSPNo5_Label.TabIndex = 0
        Me.ToolSPNo5_Label.Text = "5"
        '
        'ToolSPNo6_Label
        '
        Me.ToolSPNo6_Label.AutoSize = True
        Me.ToolSPNo6_Label.Location = New System.Drawing.Point(48, 181)
        Me.ToolSPNo6_Label.Name = "ToolSPNo6_Label"
        Me.ToolSPNo6_Label.Size = New System.Drawing.Size(11, 12)
        Me.ToolSPNo6_Label.TabIndex = 0
        Me.ToolSPNo6_Label.Text = "6"
        '
        'ToolName1_ComboBox
        '
        Me.ToolName1_ComboBox.FormattingEnabled = True
        Me.ToolName1_ComboBox.Location = New System.Drawing.Point(203, 48)
        Me.ToolName1_ComboBox.Name = "ToolName1_ComboBox"
        Me.ToolName1_ComboBox.Size = New System.Drawing.Size(159, 20)
        Me.ToolName1_ComboBox.TabIndex = 1
        '
        'ToolName2_ComboBox
        '
        Me.ToolName2_ComboBox.FormattingEnabled = True
        Me.ToolName2_ComboBox.Location = New System.Drawing.Point(203, 74)
        Me.ToolName2_ComboBox.Name = "ToolName2_ComboBox"
        Me.ToolName2_ComboBox.Size = New System.Drawing.Size(159, 20)
        Me.ToolName2_ComboBox.TabIndex = 1
        '
        'ToolName3_ComboBox
        '
        Me.ToolName3_ComboBox.FormattingEnabled = True
        Me.ToolName3_ComboBox.Location = New System.Drawing.Point(203, 100)
        Me.ToolName3_ComboBox.Name = "ToolName3_ComboBox"
        Me.ToolName3_ComboBox.Size = New System.Drawing.Size(159, 20)
        Me.ToolName3_ComboBox.TabIndex = 1
        '
        'ToolName4_ComboBox
        '
        Me.ToolName4_ComboBox.FormattingEnabled = True
        Me.ToolName4_ComboBox.Location = New System.Drawing.Point(203, 126)
        Me.ToolName4_ComboBox.Name = "ToolName4_ComboBox"
        Me.ToolName4_ComboBox.Size = New System.Drawing.Size(159, 20)
        Me.ToolName4_ComboBox.TabIndex = 1
        '
        'ToolName5_ComboBox
        '
        Me.ToolName5_ComboBox.FormattingEnabled = True
        Me.ToolName5_ComboBox.Location = New System.Drawing.Point(203, 152)
        Me.ToolName5_ComboBox.Name = "ToolName5_ComboBox"
        Me.ToolName5_ComboBox.Size = New System.Drawing.Size(159, 20)
        Me.ToolName5_ComboBox.TabIndex = 1
        '
        'ToolName6_ComboBox
        '
        Me.ToolName6_ComboBox.FormattingEnabled = True
        Me.ToolName6_ComboBox.Location = New System.Drawing.Point(203, 178)
        Me.ToolName6_ComboBox.Name = "ToolName6_ComboBox"
        Me.ToolName6_ComboBox.Size = New System.Drawing.Size(159, 20)
        Me.ToolName6_ComboBox.TabIndex = 1
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(135, 271)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.TabIndex = 2
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = True
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Location = New System.Drawing.Point(233, 271)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.TabIndex = 2
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'UnitName6_ComboBox
        '
        Me.UnitName6_ComboBox.FormattingEnabled = True
        Me.UnitName6_ComboBox.Location = New System.Drawing.Point(80, 178)
        Me.UnitName6_ComboBox.Name = "UnitName6_ComboBox"
        Me.UnitName6_ComboBox.Size = New System.Drawing.Size(94, 20)
        Me.UnitName6_ComboBox.TabIndex = 3
        '
        'UnitName5_ComboBox
        '
        Me.UnitName5_ComboBox.FormattingEnabled = True
        Me.UnitName5_ComboBox.Location = New System.Drawing.Point(80, 152)
        Me.UnitName5_ComboBox.Name = "UnitName5_ComboBox"
        Me.UnitName5_ComboBox.Size = New System.Drawing.Size(94, 20)
        Me.UnitName5_ComboBox.TabIndex = 4
        '
        'UnitName4_ComboBox
        '
        Me.UnitName4_ComboBox.FormattingEnabled = True
        Me.UnitName4_ComboBox.Location = New System.Drawing.Point(80, 126)
        Me.UnitName4_ComboBox.Name = "UnitName4_ComboBox"
        Me.UnitName4_ComboBox.Size = New System.Drawing.Size(94, 20)
        Me.UnitName4_ComboBox.TabIndex = 5
        '
        'UnitName3_ComboBox
        '
        Me.UnitName3_ComboBox.FormattingEnabled = True
        Me.UnitName3_ComboBox.Location = New System.Drawing.Point(80, 100)
        Me.UnitName3_ComboBox.Name = "UnitName3_ComboBox"
        Me.UnitName3_ComboBox.Size = New System.Drawing.Size(94, 20)
        Me.UnitName3_ComboBox.TabIndex = 6
        '
        'UnitName2_ComboBox
        '
        Me.UnitName2_ComboBox.FormattingEnabled = True
        Me.UnitName2_ComboBox.Location = New System.Drawing.Point(80, 74)
        Me.UnitName2_ComboBox.Name = "UnitName2_ComboBox"
        Me.UnitName2_ComboBox.Size = New System.Drawing.Size(94, 20)
        Me.UnitName2_ComboBox.TabIndex = 7
        '
        'UnitName1_ComboBox
        '
        Me.UnitName1_ComboBox.FormattingEnabled = True
        Me.UnitName1_ComboBox.Location = New System.Drawing.Point(80, 48)
        Me.UnitName1_ComboBox.Name = "UnitName1_ComboBox"
        Me.UnitName1_ComboBox.Size = New System.Drawing.Size(94, 20)
        Me.UnitName1_ComboBox.TabIndex = 8
        '
        'UnitNameHeadline_Label
        '
        Me.UnitNameHeadline_Label.AutoSize = True
        Me.UnitNameHeadline_Label.Location = New System.Drawing.Point(96, 20)
        Me.UnitNameHeadline_Label.Name = "UnitNameHeadline_Label"
        Me.UnitNameHeadline_Label.Size = New System.Drawing.Size(55, 12)
        Me.UnitNameHeadline_Label.TabIndex = 9
        Me.UnitNameHeadline_Label.Text = "UnitName"
        '
        'UnitName7_ComboBox
        '
        Me.UnitName7_ComboBox.FormattingEnabled = True
        Me.UnitName7_ComboBox.Location = New System.Drawing.Point(80, 204)
        Me.UnitName7_ComboBox.Name = "UnitName7_ComboBox"
        Me.UnitName7_ComboBox.Size = New System.Drawing.Size(94, 20)
        Me.UnitName7_ComboBox.TabIndex = 12
        '
        'ToolName7_ComboBox
        '
        Me.ToolName7_ComboBox.FormattingEnabled = True
        Me.ToolName7_ComboBox.Location = New System.Drawing.Point(203, 204)
        Me.ToolName7_ComboBox.Name = "ToolName7_ComboBox"
        Me.ToolName7_ComboBox.Size = New System.Drawing.Size(159, 20)
        Me.ToolName7_ComboBox.TabIndex = 11
        '
        'ToolSPNo7_Label
        '
        Me.ToolSPNo7_Label.AutoSize = True
        Me.ToolSPNo7_Label.Location = New System.Drawing.Point(48, 207)
        Me.ToolSPNo7_Label.Name = "ToolSPNo7_Label"
        Me.ToolSPNo7_Label.Size = New System.Drawing.Size(11, 12)
        Me.ToolSPNo7_Label.TabIndex = 10
        Me.ToolSPNo7_Label.Text = "7"
        '
        'UnitName8_ComboBox
        '
        Me.UnitName8_ComboBox.FormattingEnabled = True
        Me.UnitName8_ComboBox.Location = New System.Drawing.Point(80, 230)
        Me.UnitName8_ComboBox.Name = "UnitName8_ComboBox"
        Me.UnitName8_ComboBox.Size = New System.Drawing.Size(94, 20)
        Me.UnitName8_ComboBox.TabIndex = 15
        '
        'ToolName8_ComboBox
        '
        Me.ToolName8_ComboBox.FormattingEnabled = True
        Me.ToolName8_ComboBox.Location = New System.Drawing.Point(203, 230)
        Me.ToolName8_ComboBox.Name = "ToolName8_ComboBox"
        Me.ToolName8_ComboBox.Size = New System.Drawing.Size(159, 20)
        Me.ToolName8_ComboBox.TabIndex = 14
        '
        'ToolSPNo8_Label
        '
        Me.ToolSPNo8_Label.AutoSize = True
        Me.ToolSPNo8_Label.Location = New System.Drawing.Point(48, 233)
        Me.ToolSPNo8_Label.Name = "ToolSPNo8_Label"
        Me.ToolSPNo8_Label.Size = New System.Drawing.Size(11, 12)
        Me.ToolSPNo8_Label.TabIndex = 13
        Me.ToolSPNo8_Label.Text = "8"
        '
        'ToolSettingDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(407, 308)
        Me.Controls.Add(Me.UnitName8_ComboBox)
        Me.Controls.Add(Me.ToolName8_ComboBox)
        Me.Controls.Add(Me.ToolSPNo8_Label)
        Me.Controls.Add(Me.UnitName7_ComboBox)
        Me.Controls.Add(Me.ToolName7_ComboBox)
        Me.Controls.Add(Me.ToolSPNo7_Label)
        Me.Controls.Add(Me.UnitNameHeadline_Label)
        Me.Controls.Add(Me.UnitName6_ComboBox)
        Me.Controls.Add(Me.UnitName5_ComboBox)
        Me.Controls.Add(Me.UnitName4_ComboBox)
        Me.Controls.Add(Me.UnitName3_ComboBox)
        Me.Controls.Add(Me.UnitName2_ComboBox)
        Me.Controls.Add(Me.UnitName1_ComboBox)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.ToolName6_ComboBox)
        Me.Controls.Add(Me.ToolName5_ComboBox)
        Me.Controls.Add(Me.ToolName4_ComboBox)
        Me.Controls.Add(Me.ToolName3_ComboBox)
        Me.Controls.Add(Me.ToolName2_ComboBox)
        Me.Controls.Add(Me.ToolName1_ComboBox)
        Me.Controls.Add(Me.ToolNameHeadline_Label)
        Me.Controls.Add(Me.ToolSPNo6_Label)
        Me.Controls.Add(Me.ToolSPNo5_Label)
        Me.Controls.Add(Me.ToolSPNo4_Label)
        Me.Controls.Add(Me.ToolSPNo3_Label)
        Me.Controls.Add(Me.ToolSPNo2_Label)
        Me.Controls.Add(Me.ToolSPNo1_Label)
        Me.Controls.Add(Me.ToolSPNoHeadline_Label)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "ToolSettingDialog"
        Me.Text = "ToolSettingDialog"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolSPNoHeadline_Label As System.Windows.Forms.Label
    Friend WithEvents ToolNameHeadline_Label As System.Windows.Forms.Label
    Friend WithEvents ToolSPNo1_Label As System.Windows.Forms.Label
    Friend WithEvents ToolSPNo2_Label As System.Windows.Forms.Label
    Friend WithEvents ToolSPNo3_Label As System.Windows.Forms.Label
    Friend WithEvents ToolSPNo4_Label As System.Windows.Forms.Label
    Friend WithEvents ToolSPNo5_Label As System.Windows.Forms.Label
    Friend WithEvents ToolSPNo6_Label As System.Windows.Forms.Label
    Friend WithEvents ToolName1_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ToolName2_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ToolName3_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ToolName4_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ToolName5_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ToolName6_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents UnitName6_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents UnitName5_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents UnitName4_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents UnitName3_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents UnitName2_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents UnitName1_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents UnitNameHeadline_Label As System.Windows.Forms.Label
    Friend WithEvents UnitName7_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ToolName7_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ToolSPNo7_Label As System.Windows.Forms.Label
    Friend WithEvents UnitName8_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ToolName8_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents ToolSPNo8_Label As System.Windows.Forms.Label
End Class

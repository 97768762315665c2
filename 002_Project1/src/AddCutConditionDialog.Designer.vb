<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AddCutConditionDialog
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
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.AddCutCondition_Label = New System.Windows.Forms.Label()
        Me.AddCutConditionName_TextBox = New System.Windows.Forms.TextBox()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.MakeCond_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'AddCutCondition_Label
        '
        Me.AddCutCondition_Label.AutoSize = True
        Me.AddCutCondition_Label.Location = New System.Drawing.Point(12, 21)
        Me.AddCutCondition_Label.Name = "AddCutCondition_Label"
        Me.AddCutCondition_Label.Size = New System.Drawing.Size(65, 12)
        Me.AddCutCondition_Label.TabIndex = 0
        Me.AddCutCondition_Label.Text = "追加条件名"
        '
        'AddCutConditionName_TextBox
        '
        Me.AddCutConditionName_TextBox.Location = New System.Drawing.Point(12, 36)
        Me.AddCutConditionName_TextBox.Name = "AddCutConditionName_TextBox"
        Me.AddCutConditionName_TextBox.Size = New System.Drawing.Size(315, 19)
        Me.AddCutConditionName_TextBox.TabIndex = 1
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(171, 61)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.TabIndex = 2
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = True
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Location = New System.Drawing.Point(252, 61)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.TabIndex = 3
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'MakeCond_Button
        '
        Me.MakeCond_Button.Location = New System.Drawing.Point(12, 61)
        Me.MakeCond_Button.Name = "MakeCond_Button"
        Me.MakeCond_Button.Size = New System.Drawing.Size(108, 23)
        Me.MakeCond_Button.TabIndex = 4
        Me.MakeCond_Button.Text = "Making Condition"
        Me.MakeCond_Button.UseVisualStyleBackColor = True
        '
        'AddCutConditionDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(339, 104)
        Me.Controls.Add(Me.MakeCond_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.AddCutConditionName_TextBox)
        Me.Controls.Add(Me.AddCutCondition_Label)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "AddCutConditionDialog"
        Me.Text = "AddCutConditionDialog"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents AddCutCondition_Label As Label
    Friend WithEvents AddCutConditionName_TextBox As TextBox
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents MakeCond_Button As Button
End Class

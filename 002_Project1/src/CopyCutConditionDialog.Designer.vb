<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CopyCutConditionDialog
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
        Me.CopyCutCondition_Label = New System.Windows.Forms.Label()
        Me.CopyCutCondition_ComboBox = New System.Windows.Forms.ComboBox()
        Me.AddCutConditionName_TextBox = New System.Windows.Forms.TextBox()
        Me.AddCutCondition_Label = New System.Windows.Forms.Label()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'CopyCutCondition_Label
        '
        Me.CopyCutCondition_Label.AutoSize = True
        Me.CopyCutCondition_Label.Location = New System.Drawing.Point(13, 13)
        Me.CopyCutCondition_Label.Name = "CopyCutCondition_Label"
        Me.CopyCutCondition_Label.Size = New System.Drawing.Size(56, 12)
        Me.CopyCutCondition_Label.TabIndex = 0
        Me.CopyCutCondition_Label.Text = "コピー条件"
        '
        'CopyCutCondition_ComboBox
        '
        Me.CopyCutCondition_ComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CopyCutCondition_ComboBox.FormattingEnabled = True
        Me.CopyCutCondition_ComboBox.Location = New System.Drawing.Point(15, 29)
        Me.CopyCutCondition_ComboBox.Name = "CopyCutCondition_ComboBox"
        Me.CopyCutCondition_ComboBox.Size = New System.Drawing.Size(258, 20)
        Me.CopyCutCondition_ComboBox.TabIndex = 1
        '
        'AddCutConditionName_TextBox
        '
        Me.AddCutConditionName_TextBox.Location = New System.Drawing.Point(15, 78)
        Me.AddCutConditionName_TextBox.Name = "AddCutConditionName_TextBox"
        Me.AddCutConditionName_TextBox.Size = New System.Drawing.Size(258, 19)
        Me.AddCutConditionName_TextBox.TabIndex = 2
        '
        'AddCutCondition_Label
        '
        Me.AddCutCondition_Label.AutoSize = True
        Me.AddCutCondition_Label.Location = New System.Drawing.Point(13, 60)
        Me.AddCutCondition_Label.Name = "AddCutCondition_Label"
        Me.AddCutCondition_Label.Size = New System.Drawing.Size(65, 12)
        Me.AddCutCondition_Label.TabIndex = 3
        Me.AddCutCondition_Label.Text = "追加条件名"
        '
        'OK_Button
        '
        Me.OK_Button.Location = New System.Drawing.Point(117, 111)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(75, 23)
        Me.OK_Button.TabIndex = 4
        Me.OK_Button.Text = "OK"
        Me.OK_Button.UseVisualStyleBackColor = True
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Location = New System.Drawing.Point(198, 111)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
        Me.Cancel_Button.TabIndex = 5
        Me.Cancel_Button.Text = "Cancel"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'CopyCutConditionDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(295, 161)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.AddCutCondition_Label)
        Me.Controls.Add(Me.AddCutConditionName_TextBox)
        Me.Controls.Add(Me.CopyCutCondition_ComboBox)
        Me.Controls.Add(Me.CopyCutCondition_Label)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CopyCutConditionDialog"
        Me.Text = "CopyCutConditionDialog"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CopyCutCondition_Label As System.Windows.Forms.Label
    Friend WithEvents CopyCutCondition_ComboBox As System.Windows.Forms.ComboBox
    Friend WithEvents AddCutConditionName_TextBox As System.Windows.Forms.TextBox
    Friend WithEvents AddCutCondition_Label As System.Windows.Forms.Label
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LayerMoveDialog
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
        Me.Label_description = New System.Windows.Forms.Label()
        Me.ComboBox_LayerName = New System.Windows.Forms.ComboBox()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.Button_Cancel = New System.Windows.Forms.Button()
        Me.Label_changelayer = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label_description
        '
        Me.Label_description.AutoSize = True
        Me.Label_description.Location = New System.Drawing.Point(13, 13)
        Me.Label_description.Name = "Label_description"
        Me.Label_description.Size = New System.Drawing.Size(92, 12)
        Me.Label_description.TabIndex = 0
        Me.Label_description.Text = "Label_description"
        '
        'ComboBox_LayerName
        '
        Me.ComboBox_LayerName.FormattingEnabled = True
        Me.ComboBox_LayerName.Location = New System.Drawing.Point(15, 71)
        Me.ComboBox_LayerName.Name = "ComboBox_LayerName"
        Me.ComboBox_LayerName.Size = New System.Drawing.Size(237, 20)
        Me.ComboBox_LayerName.TabIndex = 1
        '
        'Button_OK
        '
        Me.Button_OK.Location = New System.Drawing.Point(96, 114)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(75, 23)
        Me.Button_OK.TabIndex = 2
        Me.Button_OK.Text = "Button_OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Button_Cancel
        '
        Me.Button_Cancel.Location = New System.Drawing.Point(177, 114)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Button_Cancel.TabIndex = 3
        Me.Button_Cancel.Text = "Button_Cancel"
        Me.Button_Cancel.UseVisualStyleBackColor = True
        '
        'Label_changelayer
        '
        Me.Label_changelayer.AutoSize = True
        Me.Label_changelayer.Location = New System.Drawing.Point(13, 43)
        Me.Label_changelayer.Name = "Label_changelayer"
        Me.Label_changelayer.Size = New System.Drawing.Size(97, 12)
        Me.Label_changelayer.TabIndex = 4
        Me.Label_changelayer.Text = "Label_changelayer"
        '
        'LayerMoveDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(277, 154)
        Me.Controls.Add(Me.Label_changelayer)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.ComboBox_LayerName)
        Me.Controls.Add(Me.Label_description)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "LayerMoveDialog"
        Me.Text = "LayerMoveDialog"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label_description As Label
    Friend WithEvents ComboBox_LayerName As ComboBox
    Friend WithEvents Button_OK As Button
    Friend WithEvents Button_Cancel As Button
    Friend WithEvents Label_changelayer As Label
End Class

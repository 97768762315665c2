<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LayerNameSetDialog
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
        Me.Label_ChangeName = New System.Windows.Forms.Label()
        Me.TextBox_LayerName = New System.Windows.Forms.TextBox()
        Me.Button_OK = New System.Windows.Forms.Button()
        Me.Button_Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label_ChangeName
        '
        Me.Label_ChangeName.AutoSize = True
        Me.Label_ChangeName.Location = New System.Drawing.Point(21, 22)
        Me.Label_ChangeName.Name = "Label_ChangeName"
        Me.Label_ChangeName.Size = New System.Drawing.Size(103, 12)
        Me.Label_ChangeName.TabIndex = 1
        Me.Label_ChangeName.Text = "Label_ChangeName"
        '
        'TextBox_LayerName
        '
        Me.TextBox_LayerName.Location = New System.Drawing.Point(23, 37)
        Me.TextBox_LayerName.Name = "TextBox_LayerName"
        Me.TextBox_LayerName.Size = New System.Drawing.Size(220, 19)
        Me.TextBox_LayerName.TabIndex = 2
        '
        'Button_OK
        '
        Me.Button_OK.Location = New System.Drawing.Point(76, 74)
        Me.Button_OK.Name = "Button_OK"
        Me.Button_OK.Size = New System.Drawing.Size(75, 23)
        Me.Button_OK.TabIndex = 3
        Me.Button_OK.Text = "Button_OK"
        Me.Button_OK.UseVisualStyleBackColor = True
        '
        'Button_Cancel
        '
        Me.Button_Cancel.Location = New System.Drawing.Point(168, 74)
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.Size = New System.Drawing.Size(75, 23)
        Me.Button_Cancel.TabIndex = 4
        Me.Button_Cancel.Text = "Button_Cancel"
        Me.Button_Cancel.UseVisualStyleBackColor = True
        '
        'LayerNameSetDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(273, 110)
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Button_OK)
        Me.Controls.Add(Me.TextBox_LayerName)
        Me.Controls.Add(Me.Label_ChangeName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LayerNameSetDialog"
        Me.ShowIcon = False
        Me.Text = "LayerNameSetDialog"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label_ChangeName As Label
    Friend WithEvents TextBox_LayerName As TextBox
    Friend WithEvents Button_OK As Button
    Friend WithEvents Button_Cancel As Button
End Class

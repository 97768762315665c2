<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectAtusa
#Region "Windows フォーム デザイナーで生成されたコード "

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要なものです。
    Private components As System.ComponentModel.IContainer

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Public WithEvents tickList As System.Windows.Forms.ListBox
    Public WithEvents CancelBtn As System.Windows.Forms.Button
    Public WithEvents SetBtn As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tickList = New System.Windows.Forms.ListBox()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.SetBtn = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'tickList
        '
        Me.tickList.BackColor = System.Drawing.SystemColors.Window
        Me.tickList.Cursor = System.Windows.Forms.Cursors.Default
        Me.tickList.Font = New System.Drawing.Font("MS UI Gothic", 13.0!)
        Me.tickList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tickList.ItemHeight = 17
        Me.tickList.Location = New System.Drawing.Point(24, 8)
        Me.tickList.Name = "tickList"
        Me.tickList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tickList.Size = New System.Drawing.Size(113, 89)
        Me.tickList.TabIndex = 0
        '
        'CancelBtn
        '
        Me.CancelBtn.BackColor = System.Drawing.SystemColors.Control
        Me.CancelBtn.Cursor = System.Windows.Forms.Cursors.Default
        Me.CancelBtn.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CancelBtn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CancelBtn.Location = New System.Drawing.Point(88, 112)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CancelBtn.Size = New System.Drawing.Size(65, 33)
        Me.CancelBtn.TabIndex = 2
        Me.CancelBtn.Text = "ｷｬﾝｾﾙ"
        Me.CancelBtn.UseVisualStyleBackColor = False
        '
        'SetBtn
        '
        Me.SetBtn.BackColor = System.Drawing.SystemColors.Control
        Me.SetBtn.Cursor = System.Windows.Forms.Cursors.Default
        Me.SetBtn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SetBtn.Location = New System.Drawing.Point(8, 112)
        Me.SetBtn.Name = "SetBtn"
        Me.SetBtn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SetBtn.Size = New System.Drawing.Size(65, 33)
        Me.SetBtn.TabIndex = 1
        Me.SetBtn.Text = "OK"
        Me.SetBtn.UseVisualStyleBackColor = False
        '
        'SelectAtusa
        '
        Me.AcceptButton = Me.SetBtn
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.CancelButton = Me.CancelBtn
        Me.ClientSize = New System.Drawing.Size(158, 153)
        Me.ControlBox = False
        Me.Controls.Add(Me.tickList)
        Me.Controls.Add(Me.CancelBtn)
        Me.Controls.Add(Me.SetBtn)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(76, 101)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "SelectAtusa"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "厚さ選択"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class

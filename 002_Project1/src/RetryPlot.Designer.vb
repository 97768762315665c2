<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RetryPlot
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Public WithEvents btnYes As System.Windows.Forms.Button
    Public WithEvents btnNo As System.Windows.Forms.Button
    Public WithEvents chkRoller As System.Windows.Forms.CheckBox
    Public WithEvents lblTimes As System.Windows.Forms.Label
    Public WithEvents retryMsg As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnYes = New System.Windows.Forms.Button()
        Me.btnNo = New System.Windows.Forms.Button()
        Me.chkRoller = New System.Windows.Forms.CheckBox()
        Me.lblTimes = New System.Windows.Forms.Label()
        Me.retryMsg = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnYes
        '
        Me.btnYes.BackColor = System.Drawing.SystemColors.Control
        Me.btnYes.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnYes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnYes.Location = New System.Drawing.Point(32, 96)
        Me.btnYes.Name = "btnYes"
        Me.btnYes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnYes.Size = New System.Drawing.Size(97, 33)
        Me.btnYes.TabIndex = 0
        Me.btnYes.Text = "はい(&Y)"
        Me.btnYes.UseVisualStyleBackColor = False
        '
        'btnNo
        '
        Me.btnNo.BackColor = System.Drawing.SystemColors.Control
        Me.btnNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnNo.Location = New System.Drawing.Point(152, 96)
        Me.btnNo.Name = "btnNo"
        Me.btnNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnNo.Size = New System.Drawing.Size(97, 33)
        Me.btnNo.TabIndex = 1
        Me.btnNo.Text = "いいえ(&N)"
        Me.btnNo.UseVisualStyleBackColor = False
        '
        'chkRoller
        '
        Me.chkRoller.BackColor = System.Drawing.SystemColors.Control
        Me.chkRoller.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRoller.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkRoller.Location = New System.Drawing.Point(24, 56)
        Me.chkRoller.Name = "chkRoller"
        Me.chkRoller.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRoller.Size = New System.Drawing.Size(241, 24)
        Me.chkRoller.TabIndex = 4
        Me.chkRoller.Text = "ローラーもリトライする(&R)"
        Me.chkRoller.UseVisualStyleBackColor = False
        '
        'lblTimes
        '
        Me.lblTimes.BackColor = System.Drawing.SystemColors.Control
        Me.lblTimes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTimes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTimes.Location = New System.Drawing.Point(168, 24)
        Me.lblTimes.Name = "lblTimes"
        Me.lblTimes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTimes.Size = New System.Drawing.Size(89, 25)
        Me.lblTimes.TabIndex = 3
        Me.lblTimes.Text = "（1回目）"
        '
        'retryMsg
        '
        Me.retryMsg.BackColor = System.Drawing.SystemColors.Control
        Me.retryMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.retryMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.retryMsg.Location = New System.Drawing.Point(24, 24)
        Me.retryMsg.Name = "retryMsg"
        Me.retryMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.retryMsg.Size = New System.Drawing.Size(153, 25)
        Me.retryMsg.TabIndex = 2
        Me.retryMsg.Text = "リトライしますか？"
        '
        'RetryPlot
        '
        Me.AcceptButton = Me.btnYes
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(280, 137)
        Me.Controls.Add(Me.btnYes)
        Me.Controls.Add(Me.btnNo)
        Me.Controls.Add(Me.chkRoller)
        Me.Controls.Add(Me.lblTimes)
        Me.Controls.Add(Me.retryMsg)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "RetryPlot"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "リトライ確認"
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class

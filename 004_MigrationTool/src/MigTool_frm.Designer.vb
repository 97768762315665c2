<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MigTool_frm
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overloads Overrides Sub Dispose(disposing As Boolean)
		Try
			If disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(disposing)
		End Try
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public WithEvents End_Button As System.Windows.Forms.Button
	Friend WithEvents CL_DBFolder_Label As System.Windows.Forms.Label
	Friend WithEvents PlotterName_Label As System.Windows.Forms.Label
	Public WithEvents OK_Button As System.Windows.Forms.Button
	Friend WithEvents PlotterName_ComboBox As System.Windows.Forms.ComboBox
	Public WithEvents DBFolder_Text As System.Windows.Forms.TextBox
	Public WithEvents DBFolder_Label As System.Windows.Forms.Label
	Public WithEvents DBFolder_Button As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナに必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.End_Button = New System.Windows.Forms.Button()
        Me.CL_DBFolder_Label = New System.Windows.Forms.Label()
        Me.PlotterName_Label = New System.Windows.Forms.Label()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.PlotterName_ComboBox = New System.Windows.Forms.ComboBox()
        Me.DBFolder_Text = New System.Windows.Forms.TextBox()
        Me.DBFolder_Label = New System.Windows.Forms.Label()
        Me.DBFolder_Button = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'End_Button
        '
        Me.End_Button.BackColor = System.Drawing.SystemColors.Control
        Me.End_Button.Cursor = System.Windows.Forms.Cursors.Default
        Me.End_Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.End_Button.Location = New System.Drawing.Point(254, 232)
        Me.End_Button.Name = "End_Button"
        Me.End_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.End_Button.Size = New System.Drawing.Size(60, 24)
        Me.End_Button.TabIndex = 2
        Me.End_Button.TabStop = False
        Me.End_Button.Text = "終了"
        Me.End_Button.UseVisualStyleBackColor = False
        '
        'CL_DBFolder_Label
        '
        Me.CL_DBFolder_Label.AutoSize = True
        Me.CL_DBFolder_Label.Location = New System.Drawing.Point(11, 14)
        Me.CL_DBFolder_Label.Name = "CL_DBFolder_Label"
        Me.CL_DBFolder_Label.Size = New System.Drawing.Size(127, 12)
        Me.CL_DBFolder_Label.TabIndex = 100
        Me.CL_DBFolder_Label.Text = "(1) CAMLINK DBフォルダ"
        '
        'PlotterName_Label
        '
        Me.PlotterName_Label.AutoSize = True
        Me.PlotterName_Label.Location = New System.Drawing.Point(11, 83)
        Me.PlotterName_Label.Name = "PlotterName_Label"
        Me.PlotterName_Label.Size = New System.Drawing.Size(47, 12)
        Me.PlotterName_Label.TabIndex = 101
        Me.PlotterName_Label.Text = "(2) 機種"
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.OK_Button.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.OK_Button.Cursor = System.Windows.Forms.Cursors.Default
        Me.OK_Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OK_Button.Location = New System.Drawing.Point(13, 159)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OK_Button.Size = New System.Drawing.Size(301, 44)
        Me.OK_Button.TabIndex = 108
        Me.OK_Button.Text = "カット条件の移行"
        Me.OK_Button.UseVisualStyleBackColor = False
        '
        'PlotterName_ComboBox
        '
        Me.PlotterName_ComboBox.FormattingEnabled = True
        Me.PlotterName_ComboBox.Location = New System.Drawing.Point(35, 107)
        Me.PlotterName_ComboBox.Name = "PlotterName_ComboBox"
        Me.PlotterName_ComboBox.Size = New System.Drawing.Size(120, 20)
        Me.PlotterName_ComboBox.TabIndex = 109
        '
        'DBFolder_Text
        '
        Me.DBFolder_Text.AcceptsReturn = True
        Me.DBFolder_Text.BackColor = System.Drawing.SystemColors.Window
        Me.DBFolder_Text.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DBFolder_Text.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DBFolder_Text.Location = New System.Drawing.Point(94, 37)
        Me.DBFolder_Text.MaxLength = 0
        Me.DBFolder_Text.Name = "DBFolder_Text"
        Me.DBFolder_Text.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DBFolder_Text.Size = New System.Drawing.Size(190, 19)
        Me.DBFolder_Text.TabIndex = 110
        '
        'DBFolder_Label
        '
        Me.DBFolder_Label.BackColor = System.Drawing.SystemColors.Control
        Me.DBFolder_Label.Cursor = System.Windows.Forms.Cursors.Default
        Me.DBFolder_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DBFolder_Label.Location = New System.Drawing.Point(22, 40)
        Me.DBFolder_Label.Name = "DBFolder_Label"
        Me.DBFolder_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DBFolder_Label.Size = New System.Drawing.Size(80, 19)
        Me.DBFolder_Label.TabIndex = 111
        Me.DBFolder_Label.Text = "フォルダ名"
        '
        'DBFolder_Button
        '
        Me.DBFolder_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.DBFolder_Button.BackColor = System.Drawing.SystemColors.Control
        Me.DBFolder_Button.Cursor = System.Windows.Forms.Cursors.Default
        Me.DBFolder_Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.DBFolder_Button.Location = New System.Drawing.Point(284, 36)
        Me.DBFolder_Button.Name = "DBFolder_Button"
        Me.DBFolder_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DBFolder_Button.Size = New System.Drawing.Size(30, 21)
        Me.DBFolder_Button.TabIndex = 112
        Me.DBFolder_Button.Text = "..."
        Me.DBFolder_Button.UseVisualStyleBackColor = False
        '
        'MigTool_frm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(334, 268)
        Me.Controls.Add(Me.DBFolder_Button)
        Me.Controls.Add(Me.DBFolder_Text)
        Me.Controls.Add(Me.DBFolder_Label)
        Me.Controls.Add(Me.PlotterName_ComboBox)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.PlotterName_Label)
        Me.Controls.Add(Me.CL_DBFolder_Label)
        Me.Controls.Add(Me.End_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "MigTool_frm"
        Me.Text = "カット条件の移行"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class

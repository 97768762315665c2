<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SelectToolDialog
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナーで必要です。
		InitializeComponent()
	End Sub
	'Form は、コンポーネント一覧をクリーンアップするために dispose をオーバーロードします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing Then
				If Not components Is Nothing Then
					components.Dispose()
				End If
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer
	Friend WithEvents Tool_ListBox As System.Windows.Forms.ListBox
	Friend WithEvents OK_Button As System.Windows.Forms.Button
	Friend WithEvents Cancel_Button As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
	'Windows フォーム デザイナーを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Tool_ListBox = New System.Windows.Forms.ListBox
		Me.OK_Button = New System.Windows.Forms.Button
		Me.Cancel_Button = New System.Windows.Forms.Button
		Me.SuspendLayout()
		Me.Tool_ListBox.FormattingEnabled = True
		Me.Tool_ListBox.ItemHeight = 12
		Me.Tool_ListBox.Location = New System.Drawing.Point(12, 12)
		Me.Tool_ListBox.Name = "Tool_ListBox"
		Me.Tool_ListBox.Size = New System.Drawing.Size(239, 100)
		Me.Tool_ListBox.TabIndex = 0
		Me.OK_Button.Location = New System.Drawing.Point(12, 118)
		Me.OK_Button.Name = "OK_Button"
		Me.OK_Button.Size = New System.Drawing.Size(75, 23)
		Me.OK_Button.TabIndex = 1
		Me.OK_Button.Text = "OK"
		Me.OK_Button.UseVisualStyleBackColor = True
		Me.Cancel_Button.Location = New System.Drawing.Point(176, 118)
		Me.Cancel_Button.Name = "Cancel_Button"
		Me.Cancel_Button.Size = New System.Drawing.Size(75, 23)
		Me.Cancel_Button.TabIndex = 2
		Me.Cancel_Button.Text = "Cancel"
		Me.Cancel_Button.UseVisualStyleBackColor = True
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.ClientSize = New System.Drawing.Size(264, 155)
		Me.Controls.Add(Me.Cancel_Button)
		Me.Controls.Add(Me.OK_Button)
		Me.Controls.Add(Me.Tool_ListBox)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "SelectToolDialog"
		Me.ShowIcon = False
		Me.Text = "SelectTool"
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class KihonDB
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents EndButton As System.Windows.Forms.Button
    Public WithEvents InputText As System.Windows.Forms.TextBox
    Public WithEvents grdJoken As System.Windows.Forms.DataGridView
    Public WithEvents grdCondSet As System.Windows.Forms.DataGridView
    Public WithEvents MyPen_TabPage As System.Windows.Forms.TabPage
    Public WithEvents tabDB As System.Windows.Forms.TabControl
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(KihonDB))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.EndButton = New System.Windows.Forms.Button()
        Me.InputText = New System.Windows.Forms.TextBox()
        Me.tabDB = New System.Windows.Forms.TabControl()
        Me.MyPen_TabPage = New System.Windows.Forms.TabPage()
        Me.MyPen_Down_Button = New System.Windows.Forms.Button()
        Me.MyPen_Up_Button = New System.Windows.Forms.Button()
        Me.MyPen_Delete_Button = New System.Windows.Forms.Button()
        Me.grdMyPEN = New System.Windows.Forms.DataGridView()
        Me.grdPEN_PENNO_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdPEN_PENNAME_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdPEN_PENTYPE_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdPEN_OFFSET_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdPEN_WIDTH_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdPEN_HEIGHT_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdPEN_DIAMETER_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdPEN_VCUTMINLENGTH_Column = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CutConditionName_TabPage = New System.Windows.Forms.TabPage()
        Me.CutConditionName_Delete_Button = New System.Windows.Forms.Button()
        Me.grdCutConditionName = New System.Windows.Forms.DataGridView()
        Me.Column_CutConditionID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column_CutConditionName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grdJoken = New System.Windows.Forms.DataGridView()
        Me.grdCondSet = New System.Windows.Forms.DataGridView()
        Me.CutConditionName_Down_Button = New System.Windows.Forms.Button()
        Me.CutConditionName_Up_Button = New System.Windows.Forms.Button()
        Me.tabDB.SuspendLayout()
        Me.MyPen_TabPage.SuspendLayout()
        CType(Me.grdMyPEN, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.CutConditionName_TabPage.SuspendLayout()
        CType(Me.grdCutConditionName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdJoken, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdCondSet, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'EndButton
        '
        Me.EndButton.BackColor = System.Drawing.SystemColors.Control
        Me.EndButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.EndButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.EndButton.Location = New System.Drawing.Point(283, 320)
        Me.EndButton.Name = "EndButton"
        Me.EndButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.EndButton.Size = New System.Drawing.Size(137, 49)
        Me.EndButton.TabIndex = 1
        Me.EndButton.TabStop = False
        Me.EndButton.Text = "Exit"
        Me.EndButton.UseVisualStyleBackColor = False
        '
        'InputText
        '
        Me.InputText.AcceptsReturn = True
        Me.InputText.BackColor = System.Drawing.SystemColors.Window
        Me.InputText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.InputText.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.InputText.ForeColor = System.Drawing.SystemColors.WindowText
        Me.InputText.Location = New System.Drawing.Point(16, 312)
        Me.InputText.MaxLength = 255
        Me.InputText.Name = "InputText"
        Me.InputText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.InputText.Size = New System.Drawing.Size(217, 19)
        Me.InputText.TabIndex = 2
        Me.InputText.TabStop = False
        Me.InputText.Visible = False
        '
        'tabDB
        '
        Me.tabDB.Controls.Add(Me.MyPen_TabPage)
        Me.tabDB.Controls.Add(Me.CutConditionName_TabPage)
        Me.tabDB.ItemSize = New System.Drawing.Size(225, 21)
        Me.tabDB.Location = New System.Drawing.Point(5, 5)
        Me.tabDB.Name = "tabDB"
        Me.tabDB.SelectedIndex = 0
        Me.tabDB.Size = New System.Drawing.Size(678, 292)
        Me.tabDB.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.tabDB.TabIndex = 0
        Me.tabDB.TabStop = False
        '
        'MyPen_TabPage
        '
        Me.MyPen_TabPage.Controls.Add(Me.MyPen_Down_Button)
        Me.MyPen_TabPage.Controls.Add(Me.MyPen_Up_Button)
        Me.MyPen_TabPage.Controls.Add(Me.MyPen_Delete_Button)
        Me.MyPen_TabPage.Controls.Add(Me.grdMyPEN)
        Me.MyPen_TabPage.Location = New System.Drawing.Point(4, 25)
        Me.MyPen_TabPage.Name = "MyPen_TabPage"
        Me.MyPen_TabPage.Size = New System.Drawing.Size(670, 263)
        Me.MyPen_TabPage.TabIndex = 2
        Me.MyPen_TabPage.Text = "刃の種類"
        '
        'MyPen_Down_Button
        '
        Me.MyPen_Down_Button.BackColor = System.Drawing.SystemColors.Control
        Me.MyPen_Down_Button.Cursor = System.Windows.Forms.Cursors.Default
        Me.MyPen_Down_Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MyPen_Down_Button.Location = New System.Drawing.Point(570, 200)
        Me.MyPen_Down_Button.Name = "MyPen_Down_Button"
        Me.MyPen_Down_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MyPen_Down_Button.Size = New System.Drawing.Size(90, 37)
        Me.MyPen_Down_Button.TabIndex = 5
        Me.MyPen_Down_Button.TabStop = False
        Me.MyPen_Down_Button.Text = "Down"
        Me.MyPen_Down_Button.UseVisualStyleBackColor = False
        '
        'MyPen_Up_Button
        '
        Me.MyPen_Up_Button.BackColor = System.Drawing.SystemColors.Control
        Me.MyPen_Up_Button.Cursor = System.Windows.Forms.Cursors.Default
        Me.MyPen_Up_Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MyPen_Up_Button.Location = New System.Drawing.Point(570, 160)
        Me.MyPen_Up_Button.Name = "MyPen_Up_Button"
        Me.MyPen_Up_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MyPen_Up_Button.Size = New System.Drawing.Size(90, 37)
        Me.MyPen_Up_Button.TabIndex = 4
        Me.MyPen_Up_Button.TabStop = False
        Me.MyPen_Up_Button.Text = "Up"
        Me.MyPen_Up_Button.UseVisualStyleBackColor = False
        '
        'MyPen_Delete_Button
        '
        Me.MyPen_Delete_Button.BackColor = System.Drawing.SystemColors.Control
        Me.MyPen_Delete_Button.Cursor = System.Windows.Forms.Cursors.Default
        Me.MyPen_Delete_Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.MyPen_Delete_Button.Location = New System.Drawing.Point(570, 5)
        Me.MyPen_Delete_Button.Name = "MyPen_Delete_Button"
        Me.MyPen_Delete_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.MyPen_Delete_Button.Size = New System.Drawing.Size(90, 37)
        Me.MyPen_Delete_Button.TabIndex = 2
        Me.MyPen_Delete_Button.TabStop = False
        Me.MyPen_Delete_Button.Text = "Delete"
        Me.MyPen_Delete_Button.UseVisualStyleBackColor = False
        '
        'grdMyPEN
        '
        Me.grdMyPEN.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdMyPEN.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdPEN_PENNO_Column, Me.grdPEN_PENNAME_Column, Me.grdPEN_PENTYPE_Column, Me.grdPEN_OFFSET_Column, Me.grdPEN_WIDTH_Column, Me.grdPEN_HEIGHT_Column, Me.grdPEN_DIAMETER_Column, Me.grdPEN_VCUTMINLENGTH_Column})
        Me.grdMyPEN.Location = New System.Drawing.Point(5, 5)
        Me.grdMyPEN.Name = "grdMyPEN"
        Me.grdMyPEN.RowTemplate.Height = 21
        Me.grdMyPEN.Size = New System.Drawing.Size(540, 230)
        Me.grdMyPEN.TabIndex = 1
        '
        'grdPEN_PENNO_Column
        '
        Me.grdPEN_PENNO_Column.HeaderText = "PENNO"
        Me.grdPEN_PENNO_Column.Name = "grdPEN_PENNO_Column"
        '
        'grdPEN_PENNAME_Column
        '
        Me.grdPEN_PENNAME_Column.HeaderText = "PENNAME"
        Me.grdPEN_PENNAME_Column.Name = "grdPEN_PENNAME_Column"
        '
        'grdPEN_PENTYPE_Column
        '
        Me.grdPEN_PENTYPE_Column.HeaderText = "PENTYPE"
        Me.grdPEN_PENTYPE_Column.Name = "grdPEN_PENTYPE_Column"
        '
        'grdPEN_OFFSET_Column
        '
        Me.grdPEN_OFFSET_Column.HeaderText = "OFFSET"
        Me.grdPEN_OFFSET_Column.Name = "grdPEN_OFFSET_Column"
        '
        'grdPEN_WIDTH_Column
        '
        Me.grdPEN_WIDTH_Column.HeaderText = "WIDTH"
        Me.grdPEN_WIDTH_Column.Name = "grdPEN_WIDTH_Column"
        '
        'grdPEN_HEIGHT_Column
        '
        Me.grdPEN_HEIGHT_Column.HeaderText = "HEIGHT"
        Me.grdPEN_HEIGHT_Column.Name = "grdPEN_HEIGHT_Column"
        '
        'grdPEN_DIAMETER_Column
        '
        Me.grdPEN_DIAMETER_Column.HeaderText = "DIAMETER"
        Me.grdPEN_DIAMETER_Column.Name = "grdPEN_DIAMETER_Column"
        '
        'grdPEN_VCUTMINLENGTH_Column
        '
        Me.grdPEN_VCUTMINLENGTH_Column.HeaderText = "VCUTMINLENGTH"
        Me.grdPEN_VCUTMINLENGTH_Column.Name = "grdPEN_VCUTMINLENGTH_Column"
        '
        'CutConditionName_TabPage
        '
        Me.CutConditionName_TabPage.BackColor = System.Drawing.SystemColors.Control
        Me.CutConditionName_TabPage.Controls.Add(Me.CutConditionName_Down_Button)
        Me.CutConditionName_TabPage.Controls.Add(Me.CutConditionName_Up_Button)
        Me.CutConditionName_TabPage.Controls.Add(Me.CutConditionName_Delete_Button)
        Me.CutConditionName_TabPage.Controls.Add(Me.grdCutConditionName)
        Me.CutConditionName_TabPage.Location = New System.Drawing.Point(4, 25)
        Me.CutConditionName_TabPage.Name = "CutConditionName_TabPage"
        Me.CutConditionName_TabPage.Padding = New System.Windows.Forms.Padding(3)
        Me.CutConditionName_TabPage.Size = New System.Drawing.Size(670, 263)
        Me.CutConditionName_TabPage.TabIndex = 3
        Me.CutConditionName_TabPage.Text = "出力条件"
        '
        'CutConditionName_Delete_Button
        '
        Me.CutConditionName_Delete_Button.BackColor = System.Drawing.SystemColors.Control
        Me.CutConditionName_Delete_Button.Cursor = System.Windows.Forms.Cursors.Default
        Me.CutConditionName_Delete_Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CutConditionName_Delete_Button.Location = New System.Drawing.Point(570, 5)
        Me.CutConditionName_Delete_Button.Name = "CutConditionName_Delete_Button"
        Me.CutConditionName_Delete_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CutConditionName_Delete_Button.Size = New System.Drawing.Size(90, 37)
        Me.CutConditionName_Delete_Button.TabIndex = 3
        Me.CutConditionName_Delete_Button.TabStop = False
        Me.CutConditionName_Delete_Button.Text = "Delete"
        Me.CutConditionName_Delete_Button.UseVisualStyleBackColor = False
        '
        'grdCutConditionName
        '
        Me.grdCutConditionName.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdCutConditionName.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column_CutConditionID, Me.Column_CutConditionName})
        Me.grdCutConditionName.Location = New System.Drawing.Point(5, 5)
        Me.grdCutConditionName.Name = "grdCutConditionName"
        Me.grdCutConditionName.RowTemplate.Height = 21
        Me.grdCutConditionName.Size = New System.Drawing.Size(540, 230)
        Me.grdCutConditionName.TabIndex = 0
        '
        'Column_CutConditionID
        '
        Me.Column_CutConditionID.HeaderText = "ConditionNo"
        Me.Column_CutConditionID.Name = "Column_CutConditionID"
        '
        'Column_CutConditionName
        '
        Me.Column_CutConditionName.HeaderText = "ConditionName"
        Me.Column_CutConditionName.Name = "Column_CutConditionName"
        '
        'grdJoken
        '
        Me.grdJoken.AllowUserToAddRows = False
        Me.grdJoken.AllowUserToDeleteRows = False
        Me.grdJoken.Location = New System.Drawing.Point(514, 340)
        Me.grdJoken.Name = "grdJoken"
        Me.grdJoken.Size = New System.Drawing.Size(169, 29)
        Me.grdJoken.TabIndex = 1
        Me.grdJoken.Visible = False
        '
        'grdCondSet
        '
        Me.grdCondSet.AllowUserToAddRows = False
        Me.grdCondSet.AllowUserToDeleteRows = False
        Me.grdCondSet.Location = New System.Drawing.Point(514, 303)
        Me.grdCondSet.Name = "grdCondSet"
        Me.grdCondSet.Size = New System.Drawing.Size(169, 30)
        Me.grdCondSet.TabIndex = 2
        Me.grdCondSet.Visible = False
        '
        'CutConditionName_Down_Button
        '
        Me.CutConditionName_Down_Button.BackColor = System.Drawing.SystemColors.Control
        Me.CutConditionName_Down_Button.Cursor = System.Windows.Forms.Cursors.Default
        Me.CutConditionName_Down_Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CutConditionName_Down_Button.Location = New System.Drawing.Point(570, 200)
        Me.CutConditionName_Down_Button.Name = "CutConditionName_Down_Button"
        Me.CutConditionName_Down_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CutConditionName_Down_Button.Size = New System.Drawing.Size(90, 37)
        Me.CutConditionName_Down_Button.TabIndex = 7
        Me.CutConditionName_Down_Button.TabStop = False
        Me.CutConditionName_Down_Button.Text = "Down"
        Me.CutConditionName_Down_Button.UseVisualStyleBackColor = False
        '
        'CutConditionName_Up_Button
        '
        Me.CutConditionName_Up_Button.BackColor = System.Drawing.SystemColors.Control
        Me.CutConditionName_Up_Button.Cursor = System.Windows.Forms.Cursors.Default
        Me.CutConditionName_Up_Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CutConditionName_Up_Button.Location = New System.Drawing.Point(570, 160)
        Me.CutConditionName_Up_Button.Name = "CutConditionName_Up_Button"
        Me.CutConditionName_Up_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CutConditionName_Up_Button.Size = New System.Drawing.Size(90, 37)
        Me.CutConditionName_Up_Button.TabIndex = 6
        Me.CutConditionName_Up_Button.TabStop = False
        Me.CutConditionName_Up_Button.Text = "Up"
        Me.CutConditionName_Up_Button.UseVisualStyleBackColor = False
        '
        'KihonDB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(695, 387)
        Me.Controls.Add(Me.EndButton)
        Me.Controls.Add(Me.grdJoken)
        Me.Controls.Add(Me.InputText)
        Me.Controls.Add(Me.grdCondSet)
        Me.Controls.Add(Me.tabDB)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(88, 121)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "KihonDB"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "基本DBの設定"
        Me.tabDB.ResumeLayout(False)
        Me.MyPen_TabPage.ResumeLayout(False)
        CType(Me.grdMyPEN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.CutConditionName_TabPage.ResumeLayout(False)
        CType(Me.grdCutConditionName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdJoken, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdCondSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CutConditionName_TabPage As System.Windows.Forms.TabPage
    Friend WithEvents grdCutConditionName As System.Windows.Forms.DataGridView
    Friend WithEvents Column_CutConditionID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column_CutConditionName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdPEN_PENNO_Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdPEN_PENNAME_Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdPEN_PENTYPE_Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdPEN_OFFSET_Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdPEN_WIDTH_Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdPEN_HEIGHT_Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdPEN_DIAMETER_Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdPEN_VCUTMINLENGTH_Column As System.Windows.Forms.DataGridViewTextBoxColumn
    Public WithEvents MyPen_Delete_Button As System.Windows.Forms.Button
    Public WithEvents CutConditionName_Delete_Button As System.Windows.Forms.Button
    Public WithEvents MyPen_Down_Button As System.Windows.Forms.Button
    Public WithEvents MyPen_Up_Button As System.Windows.Forms.Button
    Friend WithEvents grdMyPEN As System.Windows.Forms.DataGridView
    Public WithEvents CutConditionName_Down_Button As System.Windows.Forms.Button
    Public WithEvents CutConditionName_Up_Button As System.Windows.Forms.Button
End Class

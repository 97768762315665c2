<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class LayerDialog
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.LayerDataGrid = New System.Windows.Forms.DataGridView()
        Me.OutputOrderColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.WorkingIconColumn = New System.Windows.Forms.DataGridViewImageColumn()
        Me.ShowIconColumn = New System.Windows.Forms.DataGridViewImageColumn()
        Me.OutputIconColumn = New System.Windows.Forms.DataGridViewImageColumn()
        Me.ColorColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LayerNameColumn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.OutputConditionColumn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.NewLayerCreateBtn = New System.Windows.Forms.Button()
        Me.DeleteLayerBtn = New System.Windows.Forms.Button()
        Me.LayerNameChangeBtn = New System.Windows.Forms.Button()
        Me.LayerUpBtn = New System.Windows.Forms.Button()
        Me.LayerDownBtn = New System.Windows.Forms.Button()
        Me.OkBtn = New System.Windows.Forms.Button()
        Me.CancelBtn = New System.Windows.Forms.Button()
        Me.Button_Debug = New System.Windows.Forms.Button()
        CType(Me.LayerDataGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'LayerDataGrid
        '
        Me.LayerDataGrid.AllowUserToAddRows = False
        Me.LayerDataGrid.AllowUserToDeleteRows = False
        Me.LayerDataGrid.AllowUserToResizeColumns = False
        Me.LayerDataGrid.AllowUserToResizeRows = False
        Me.LayerDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.LayerDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.OutputOrderColumn, Me.WorkingIconColumn, Me.ShowIconColumn, Me.OutputIconColumn, Me.ColorColumn, Me.LayerNameColumn, Me.OutputConditionColumn})
        Me.LayerDataGrid.Location = New System.Drawing.Point(25, 38)
        Me.LayerDataGrid.Name = "LayerDataGrid"
        Me.LayerDataGrid.RowHeadersVisible = False
        Me.LayerDataGrid.RowTemplate.Height = 21
        Me.LayerDataGrid.Size = New System.Drawing.Size(595, 290)
        Me.LayerDataGrid.TabIndex = 0
        '
        'OutputOrderColumn
        '
        Me.OutputOrderColumn.Frozen = True
        Me.OutputOrderColumn.HeaderText = "OutputOrder"
        Me.OutputOrderColumn.Name = "OutputOrderColumn"
        Me.OutputOrderColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.OutputOrderColumn.Width = 40
        '
        'WorkingIconColumn
        '
        Me.WorkingIconColumn.HeaderText = "Working"
        Me.WorkingIconColumn.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.WorkingIconColumn.Name = "WorkingIconColumn"
        Me.WorkingIconColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.WorkingIconColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.WorkingIconColumn.Width = 48
        '
        'ShowIconColumn
        '
        Me.ShowIconColumn.HeaderText = "Show"
        Me.ShowIconColumn.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.ShowIconColumn.Name = "ShowIconColumn"
        Me.ShowIconColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.ShowIconColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.ShowIconColumn.Width = 35
        '
        'OutputIconColumn
        '
        Me.OutputIconColumn.HeaderText = "Output"
        Me.OutputIconColumn.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.OutputIconColumn.Name = "OutputIconColumn"
        Me.OutputIconColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.OutputIconColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.OutputIconColumn.Width = 45
        '
        'ColorColumn
        '
        Me.ColorColumn.HeaderText = "Color"
        Me.ColorColumn.Name = "ColorColumn"
        Me.ColorColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.ColorColumn.Width = 35
        '
        'LayerNameColumn
        '
        Me.LayerNameColumn.HeaderText = "LayerName"
        Me.LayerNameColumn.Name = "LayerNameColumn"
        Me.LayerNameColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.LayerNameColumn.Width = 190
        '
        'OutputConditionColumn
        '
        Me.OutputConditionColumn.HeaderText = "OutputCondition"
        Me.OutputConditionColumn.Name = "OutputConditionColumn"
        Me.OutputConditionColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.OutputConditionColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.OutputConditionColumn.Width = 190
        '
        'NewLayerCreateBtn
        '
        Me.NewLayerCreateBtn.Location = New System.Drawing.Point(25, 356)
        Me.NewLayerCreateBtn.Name = "NewLayerCreateBtn"
        Me.NewLayerCreateBtn.Size = New System.Drawing.Size(75, 50)
        Me.NewLayerCreateBtn.TabIndex = 1
        Me.NewLayerCreateBtn.Text = "NewLayerCreateBtn"
        Me.NewLayerCreateBtn.UseVisualStyleBackColor = True
        '
        'DeleteLayerBtn
        '
        Me.DeleteLayerBtn.Location = New System.Drawing.Point(106, 356)
        Me.DeleteLayerBtn.Name = "DeleteLayerBtn"
        Me.DeleteLayerBtn.Size = New System.Drawing.Size(75, 50)
        Me.DeleteLayerBtn.TabIndex = 2
        Me.DeleteLayerBtn.Text = "DeleteLayerBtn"
        Me.DeleteLayerBtn.UseVisualStyleBackColor = True
        '
        'LayerNameChangeBtn
        '
        Me.LayerNameChangeBtn.Location = New System.Drawing.Point(187, 356)
        Me.LayerNameChangeBtn.Name = "LayerNameChangeBtn"
        Me.LayerNameChangeBtn.Size = New System.Drawing.Size(75, 50)
        Me.LayerNameChangeBtn.TabIndex = 3
        Me.LayerNameChangeBtn.Text = "LayerNameChangeBtn"
        Me.LayerNameChangeBtn.UseVisualStyleBackColor = True
        '
        'LayerUpBtn
        '
        Me.LayerUpBtn.Location = New System.Drawing.Point(283, 356)
        Me.LayerUpBtn.Name = "LayerUpBtn"
        Me.LayerUpBtn.Size = New System.Drawing.Size(75, 50)
        Me.LayerUpBtn.TabIndex = 4
        Me.LayerUpBtn.Text = "LayerUpBtn"
        Me.LayerUpBtn.UseVisualStyleBackColor = True
        '
        'LayerDownBtn
        '
        Me.LayerDownBtn.Location = New System.Drawing.Point(364, 356)
        Me.LayerDownBtn.Name = "LayerDownBtn"
        Me.LayerDownBtn.Size = New System.Drawing.Size(75, 50)
        Me.LayerDownBtn.TabIndex = 5
        Me.LayerDownBtn.Text = "LayerDownBtn"
        Me.LayerDownBtn.UseVisualStyleBackColor = True
        '
        'OkBtn
        '
        Me.OkBtn.Location = New System.Drawing.Point(464, 356)
        Me.OkBtn.Name = "OkBtn"
        Me.OkBtn.Size = New System.Drawing.Size(75, 50)
        Me.OkBtn.TabIndex = 6
        Me.OkBtn.Text = "OkBtn"
        Me.OkBtn.UseVisualStyleBackColor = True
        '
        'CancelBtn
        '
        Me.CancelBtn.Location = New System.Drawing.Point(545, 356)
        Me.CancelBtn.Name = "CancelBtn"
        Me.CancelBtn.Size = New System.Drawing.Size(75, 50)
        Me.CancelBtn.TabIndex = 7
        Me.CancelBtn.Text = "CancelBtn"
        Me.CancelBtn.UseVisualStyleBackColor = True
        '
        'Button_Debug
        '
        Me.Button_Debug.Location = New System.Drawing.Point(522, 8)
        Me.Button_Debug.Name = "Button_Debug"
        Me.Button_Debug.Size = New System.Drawing.Size(98, 24)
        Me.Button_Debug.TabIndex = 8
        Me.Button_Debug.Text = "Button_Debug"
        Me.Button_Debug.UseVisualStyleBackColor = True
        '
        'LayerDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(651, 450)
        Me.Controls.Add(Me.Button_Debug)
        Me.Controls.Add(Me.CancelBtn)
        Me.Controls.Add(Me.OkBtn)
        Me.Controls.Add(Me.LayerDownBtn)
        Me.Controls.Add(Me.LayerUpBtn)
        Me.Controls.Add(Me.LayerNameChangeBtn)
        Me.Controls.Add(Me.DeleteLayerBtn)
        Me.Controls.Add(Me.NewLayerCreateBtn)
        Me.Controls.Add(Me.LayerDataGrid)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "LayerDialog"
        Me.ShowIcon = False
        Me.Text = "LayerDialog"
        CType(Me.LayerDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LayerDataGrid As DataGridView
    Friend WithEvents NewLayerCreateBtn As Button
    Friend WithEvents DeleteLayerBtn As Button
    Friend WithEvents LayerNameChangeBtn As Button
    Friend WithEvents LayerUpBtn As Button
    Friend WithEvents LayerDownBtn As Button
    Friend WithEvents OkBtn As Button
    Friend WithEvents CancelBtn As Button
    Friend WithEvents Button_Debug As Button
    Friend WithEvents OutputOrderColumn As DataGridViewTextBoxColumn
    Friend WithEvents WorkingIconColumn As DataGridViewImageColumn
    Friend WithEvents ShowIconColumn As DataGridViewImageColumn
    Friend WithEvents OutputIconColumn As DataGridViewImageColumn
    Friend WithEvents ColorColumn As DataGridViewTextBoxColumn
    Friend WithEvents LayerNameColumn As DataGridViewTextBoxColumn
    Friend WithEvents OutputConditionColumn As DataGridViewComboBoxColumn
End Class

Partial Class CondSet
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart5()
        Me.CutConditionNameCombo_Label.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CutConditionNameCombo_Label.Location = New System.Drawing.Point(24, 19)
        Me.CutConditionNameCombo_Label.Name = "CutConditionNameCombo_Label"
        Me.CutConditionNameCombo_Label.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CutConditionNameCombo_Label.Size = New System.Drawing.Size(62, 29)
        Me.CutConditionNameCombo_Label.TabIndex = 97
        Me.CutConditionNameCombo_Label.Text = "出力条件"
        Me.CutConditionNameCombo_Label.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CutConditionComboBox
        '
        Me.CutConditionComboBox.BackColor = System.Drawing.SystemColors.Window
        Me.CutConditionComboBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.CutConditionComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CutConditionComboBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CutConditionComboBox.Location = New System.Drawing.Point(92, 25)
        Me.CutConditionComboBox.Name = "CutConditionComboBox"
        Me.CutConditionComboBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CutConditionComboBox.Size = New System.Drawing.Size(293, 20)
        Me.CutConditionComboBox.TabIndex = 96
        '
        'ATUCombo
        '
        Me.ATUCombo.BackColor = System.Drawing.SystemColors.Window
        Me.ATUCombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ATUCombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ATUCombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ATUCombo.Location = New System.Drawing.Point(408, 25)
        Me.ATUCombo.Name = "ATUCombo"
        Me.ATUCombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ATUCombo.Size = New System.Drawing.Size(52, 20)
        Me.ATUCombo.TabIndex = 98
        Me.ATUCombo.Visible = False
        '
        'ZAICombo
        '
        Me.ZAICombo.BackColor = System.Drawing.SystemColors.Window
        Me.ZAICombo.Cursor = System.Windows.Forms.Cursors.Default
        Me.ZAICombo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ZAICombo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ZAICombo.Location = New System.Drawing.Point(468, 25)
        Me.ZAICombo.Name = "ZAICombo"
        Me.ZAICombo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ZAICombo.Size = New System.Drawing.Size(52, 20)
        Me.ZAICombo.TabIndex = 99
        Me.ZAICombo.Visible = False
        '
        'Output_Frame
        '
        Me.Output_Frame.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Output_Frame.BackColor = System.Drawing.SystemColors.Control
        Me.Output_Frame.Controls.Add(Me.AddCutCondition_Button)
        Me.Output_Frame.Controls.Add(Me.CutConditionComboBox)
        Me.Output_Frame.Controls.Add(Me.CutConditionNameCombo_Label)
        Me.Output_Frame.Controls.Add(Me.CopyCutCondition_Button)
        Me.Output_Frame.Controls.Add(Me.ATUCombo)
        Me.Output_Frame.Controls.Add(Me.ZAICombo)
        Me.Output_Frame.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Output_Frame.Location = New System.Drawing.Point(16, 1)
        Me.Output_Frame.Name = "Output_Frame"
        Me.Output_Frame.Padding = New System.Windows.Forms.Padding(0)
        Me.Output_Frame.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Output_Frame.Size = New System.Drawing.Size(831, 568)
        Me.Output_Frame.TabIndex = 0
        Me.Output_Frame.TabStop = False
        Me.Output_Frame.Text = "通常条件"
        '
        'AddCutCondition_Button
        '
        Me.AddCutCondition_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.AddCutCondition_Button.BackColor = System.Drawing.SystemColors.Control
        Me.AddCutCondition_Button.Cursor = System.Windows.Forms.Cursors.Default
        Me.AddCutCondition_Button.Enabled = False
        Me.AddCutCondition_Button.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.AddCutCondition_Button.ForeColor = System.Drawing.SystemColors.ControlText
        Me.AddCutCondition_Button.Location = New System.Drawing.Point(589, 23)
        Me.AddCutCondition_Button.Name = "AddCutCondition_Button"
        Me.AddCutCondition_Button.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.AddCutCondition_Button.Size = New System.Drawing.Size(110, 25)
        Me.AddCutCondition_Button.TabIndex = 100
        Me.AddCutCondition_Button.TabStop = False
        Me.AddCutCondition_Button.Text = "条件新規追加"
        Me.AddCutCondition_Button.UseVisualStyleBackColor = False
        '
        'Cond_LayerDataGrid
        '
        Me.Cond_LayerDataGrid.AllowUserToAddRows = False
        Me.Cond_LayerDataGrid.AllowUserToDeleteRows = False
        Me.Cond_LayerDataGrid.AllowUserToResizeColumns = False
        Me.Cond_LayerDataGrid.AllowUserToResizeRows = False
        Me.Cond_LayerDataGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.Cond_LayerDataGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Cond_OutputOrderColumn, Me.Cond_ShowIconColumn, Me.Cond_OutputIconColumn, Me.Cond_ColorColumn, Me.Cond_LayerNameColumn, Me.Cond_OutputConditionColumn})
        Me.Cond_LayerDataGrid.Location = New System.Drawing.Point(32, 593)
        Me.Cond_LayerDataGrid.Name = "Cond_LayerDataGrid"
        Me.Cond_LayerDataGrid.RowHeadersVisible = False
        Me.Cond_LayerDataGrid.RowTemplate.Height = 21
        Me.Cond_LayerDataGrid.Size = New System.Drawing.Size(804, 141)
        Me.Cond_LayerDataGrid.TabIndex = 96
        '
        'Cond_OutputOrderColumn
        '
        Me.Cond_OutputOrderColumn.Frozen = True
        Me.Cond_OutputOrderColumn.HeaderText = "OutputOrder"
        Me.Cond_OutputOrderColumn.Name = "Cond_OutputOrderColumn"
        Me.Cond_OutputOrderColumn.ReadOnly = True
        Me.Cond_OutputOrderColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Cond_OutputOrderColumn.Width = 40
        '
        'Cond_ShowIconColumn
        '
        Me.Cond_ShowIconColumn.HeaderText = "Show"
        Me.Cond_ShowIconColumn.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.Cond_ShowIconColumn.Name = "Cond_ShowIconColumn"
        Me.Cond_ShowIconColumn.ReadOnly = True
        Me.Cond_ShowIconColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Cond_ShowIconColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Cond_ShowIconColumn.Width = 35
        '
        'Cond_OutputIconColumn
        '
        Me.Cond_OutputIconColumn.HeaderText = "Output"
        Me.Cond_OutputIconColumn.ImageLayout = System.Windows.Forms.DataGridViewImageCellLayout.Zoom
        Me.Cond_OutputIconColumn.Name = "Cond_OutputIconColumn"
        Me.Cond_OutputIconColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Cond_OutputIconColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Cond_OutputIconColumn.Width = 45
        '
        'Cond_ColorColumn
        '
        Me.Cond_ColorColumn.HeaderText = "Color"
        Me.Cond_ColorColumn.Name = "Cond_ColorColumn"
        Me.Cond_ColorColumn.ReadOnly = True
        Me.Cond_ColorColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Cond_ColorColumn.Width = 35
        '
        'Cond_LayerNameColumn
        '
        Me.Cond_LayerNameColumn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Cond_LayerNameColumn.HeaderText = "LayerName"
        Me.Cond_LayerNameColumn.Name = "Cond_LayerNameColumn"
        Me.Cond_LayerNameColumn.ReadOnly = True
        Me.Cond_LayerNameColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        '
        'Cond_OutputConditionColumn
        '
        Me.Cond_OutputConditionColumn.HeaderText = "OutputCondition"
        Me.Cond_OutputConditionColumn.Name = "Cond_OutputConditionColumn"
        Me.Cond_OutputConditionColumn.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Cond_OutputConditionColumn.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Programmatic
        Me.Cond_OutputConditionColumn.Width = 293
        '
        'CutConditionLayerSet_Label
        '
        Me.CutConditionLayerSet_Label.AutoSize = True
        Me.CutConditionLayerSet_Label.Location = New System.Drawing.Point(25, 575)
        Me.CutConditionLayerSet_Label.Name = "CutConditionLayerSet_Label"
        Me.CutConditionLayerSet_Label.Size = New System.Drawing.Size(67, 12)
        Me.CutConditionLayerSet_Label.TabIndex = 97
        Me.CutConditionLayerSet_Label.Text = "レイヤー設定"
        '
        'CondSet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(868, 801)
        Me.ControlBox = False
        Me.Controls.Add(Me.CutConditionLayerSet_Label)
        Me.Controls.Add(Me.Cond_LayerDataGrid)
        Me.Controls.Add(Me.TestButton)
        Me.Controls.Add(Me.ToolSetButton)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Tab_CutSetting)
        Me.Controls.Add(Me.Output_Frame)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(67, 118)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "CondSet"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "カット条件の設定"
        Me.Tab_CutSetting.ResumeLayout(False)
        Me.TabPage_BaseSetting.ResumeLayout(False)
        Me.TabPage_BaseSetting.PerformLayout()
        CType(Me.grdCutConditionName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Conditions_DataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdZAI, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EditGrid, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdATU, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdPEN, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdJoken, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdCondSet, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_DetailSetting.ResumeLayout(False)
        Me.TabPage_DetailSetting.PerformLayout()
        Me.FluteSettingFrame.ResumeLayout(False)
        Me.FluteSettingFrame.PerformLayout()
        CType(Me.Flute_Image, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ArcCutSpeed_Flame.ResumeLayout(False)
        Me.ArcCutSpeed_Flame.PerformLayout()
        Me.StartPenPressCorrect_Frame.ResumeLayout(False)
        Me.StartPenPressCorrect_Frame.PerformLayout()
        Me.MinDiameter_Frame.ResumeLayout(False)
        Me.MinDiameter_Frame.PerformLayout()
        Me.MinDiameterOutputCondition_Frame.ResumeLayout(False)
        Me.MinDiameterOutputCondition_Frame.PerformLayout()
        Me.MinDiameterOutput_Frame.ResumeLayout(False)
        Me.MinDiameterOutput_Frame.PerformLayout()
        Me.CircleThetaCorrectFrame.ResumeLayout(False)
        Me.CircleThetaCorrectFrame.PerformLayout()
        Me.CircleCutCount_Frame.ResumeLayout(False)
        Me.CircleCutCount_Frame.PerformLayout()
        Me.TabPage_Milling.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.MillingContour_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MillingHatching_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MillingDrill_Frame.ResumeLayout(False)
        Me.MillingDrill_Frame.PerformLayout()
        CType(Me.MillingDrill_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.MillingFinish2_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MillingFinish1_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MillingJointSet_Frame.ResumeLayout(False)
        Me.MillingJointSet_Frame.PerformLayout()
        CType(Me.MillingJointSetJointArea_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MillingJointSet_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MillingAdStEnd_Frame.ResumeLayout(False)
        Me.MillingAdStEnd_Frame.PerformLayout()
        CType(Me.MillingAdStEnd_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MillingUseOut_Frame.ResumeLayout(False)
        Me.MillingUseOut_Frame.PerformLayout()
        CType(Me.MillingUseOutNoteON_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.MillingUseOutNoteOFF_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_VCut.ResumeLayout(False)
        Me.VCutThetaSetting_Frame.ResumeLayout(False)
        Me.VCutThetaSetting_Frame.PerformLayout()
        CType(Me.VCutThetaSetting_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.VCutPos_Frame.ResumeLayout(False)
        Me.VCutPos_Frame.PerformLayout()
        CType(Me.VCutPos_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.VCutDoubleCutSetting_Frame.ResumeLayout(False)
        Me.VCutDoubleCutSetting_Frame.PerformLayout()
        CType(Me.VCutDoubleSetting_Minus_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VCutDoubleSetting_Plus_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.VCutTriple_Frame.ResumeLayout(False)
        Me.VCutTriple_Frame.PerformLayout()
        CType(Me.VCutTriple_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.VCutSingleCutSetting_Frame.ResumeLayout(False)
        Me.VCutSingleCutSetting_Frame.PerformLayout()
        CType(Me.VCutSingleSetting_Minus_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.VCutSingleSetting_Plus_PictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Output_Frame.ResumeLayout(False)
        CType(Me.Cond_LayerDataGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class

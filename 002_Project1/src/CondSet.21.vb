' Manages the condition-setting form's two grids and its detail-setting controls.
' Conditions_DataGrid lists output conditions above a trailing, disabled dummy row, and each data
' row is tied to a row of grdJoken through Conditions_DataGrid_grdJokenIndexList, whose entry at a
' grid row index holds the matching grdJoken row index; add, delete and up/down moves update both
' grids, that list and the 1-based OutputNum column together. Cond_LayerDataGrid shows
' nowLayerTableData, a working copy of the current drawing's layer table, and its output-condition
' combo writes the chosen condition ID back into that copy. The outputConditionErr flag links the
' combo handler to CellEnter so that a rejected choice does not reopen the dropdown. Other
' routines enable or grey out the flute and detail controls from CFGFileData, fill the base tool
' list and convert speeds between mm and the configured unit.
Partial Class CondSet
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	''' <summary>
	''' When enabled, Z position and pressure are mutually exclusive: if the base tool has no Z
	''' position set, pressure is editable and Z position greyed, otherwise the reverse; angle and
	''' speed controls are always enabled. When disabled, every control in FluteSettingFrame except
	''' check boxes is greyed.
	''' </summary>
	Private Sub Flute_ParamEnabledSet(ByVal setEnabled As Boolean)

		Dim ii As Short

		' True means the base tool has no Z position, so pressure is offered instead of Z
		' position.
		Dim setBasicZPos As Boolean = False
		' Stays -1 when tools are not chosen by name or the combo text matches no tool; the
		' pressure unit lookup below then falls back to BaseToolParam.
		Dim toolIndex As Short = -1
		If setEnabled = True Then

			'基準工具
			If CFGFileData.Tool.ToolNameSelect = False Then
				If CFGFileData.Tool.BaseToolParam.ZPosSet = False Then
					setBasicZPos = True
				End If
			Else
				' -1 from the lookup means the combo text names no tool; setBasicZPos then stays
				' False and the Z position controls are enabled.
				If getToolDataIndexFromName(BaseTool_Combo.Text) <> -1 Then
					toolIndex = getToolDataIndexFromName(BaseTool_Combo.Text)
					If CFGFileData.Tool.ToolData(getToolDataIndexFromName(BaseTool_Combo.Text)).ZPosSet = False Then
						setBasicZPos = True
					End If
				End If
			End If

			If setBasicZPos = True Then
				With FluteZPos_Label
					.ForeColor = System.Drawing.Color.Gray
					.BackColor = System.Drawing.SystemColors.Control
					.Enabled = False
				End With
				With FluteZPos_Text
					.ForeColor = System.Drawing.Color.Gray
					.BackColor = System.Drawing.Color.LightGray
					.Enabled = False
				End With
				With FluteZPosUnit_Label
					.ForeColor = System.Drawing.Color.Gray
					.BackColor = System.Drawing.SystemColors.Control
					.Enabled = False
				End With

				With FlutePress_Label
					.ForeColor = System.Drawing.SystemColors.ControlText
					.BackColor = System.Drawing.SystemColors.Control
					.Enabled = True
				End With

				With FlutePress_Text
					.ForeColor = System.Drawing.SystemColors.ControlText
					.BackColor = System.Drawing.SystemColors.Window
					.Enabled = True
				End With

				With FlutePressUnit_Label
					.ForeColor = System.Drawing.SystemColors.ControlText
					.BackColor = System.Drawing.SystemColors.Control
					.Enabled = True
				End With

				'圧力単位系の見直し

				If toolIndex <> -1 Then
					' PressTypeG selects the label text and shows the "g" unit; otherwise the unit
					' label is emptied and hidden.
					If CFGFileData.Tool.ToolData(toolIndex).PressTypeG = True Then

						FlutePress_Label.Text = My.Resources.str0323
						FlutePressUnit_Label.Text = "g" 'G
						FlutePressUnit_Label.Visible = True

					Else

						FlutePress_Label.Text = My.Resources.str0336
						FlutePressUnit_Label.Text = ""
						FlutePressUnit_Label.Visible = False

					End If
				Else
					If CFGFileData.Tool.BaseToolParam.PressTypeG = True Then

						FlutePress_Label.Text = My.Resources.str0323
						FlutePressUnit_Label.Text = "g" 'G
						FlutePressUnit_Label.Visible = True

					Else
						FlutePress_Label.Text = My.Resources.str0336
						FlutePressUnit_Label.Text = ""
						FlutePressUnit_Label.Visible = False
					End If
				End If

			Else
				With FluteZPos_Label
					.ForeColor = System.Drawing.SystemColors.ControlText
					.BackColor = System.Drawing.SystemColors.Control
					.Enabled = True
				End With
				With FluteZPosUnit_Label
					.ForeColor = System.Drawing.SystemColors.ControlText
					.BackColor = System.Drawing.SystemColors.Control
					.Enabled = True
				End With
				With FluteZPos_Text
					.ForeColor = System.Drawing.SystemColors.ControlText
					.BackColor = System.Drawing.SystemColors.Window
					.Enabled = True
				End With

				With FlutePress_Label
					.ForeColor = System.Drawing.Color.Gray
					.BackColor = System.Drawing.SystemColors.Control
					.Enabled = False
				End With
				' Only Enabled is changed on the unit label; its colours are left as they were.
				FlutePressUnit_Label.Enabled = False
				With FlutePress_Text
					.ForeColor = System.Drawing.Color.Gray
					.BackColor = System.Drawing.Color.LightGray
					.Enabled = False
				End With

			End If

			'指定数に関してはすべて指定可能
			With FluteDeg_Label
				.ForeColor = System.Drawing.SystemColors.ControlText
				.BackColor = System.Drawing.SystemColors.Control
				.Enabled = True
			End With

			'角度単位系の見直し
			With FluteDegUnit_Label
				.ForeColor = System.Drawing.SystemColors.ControlText
				.BackColor = System.Drawing.SystemColors.Control
				.Enabled = True
			End With

			With Flute_Label1
				.ForeColor = System.Drawing.SystemColors.ControlText
				.BackColor = System.Drawing.SystemColors.Control
				.Enabled = True
			End With
			With Flute_Label2
				.ForeColor = System.Drawing.SystemColors.ControlText
				.BackColor = System.Drawing.SystemColors.Control
				.Enabled = True
			End With

			With FluteDeg_Text
				.ForeColor = System.Drawing.SystemColors.ControlText
				.BackColor = System.Drawing.SystemColors.Window
				.Enabled = True
			End With

			With FluteSpeed_Label
				.ForeColor = System.Drawing.SystemColors.ControlText
				.BackColor = System.Drawing.SystemColors.Control
				.Enabled = True
			End With

			'速度単位系の見直し
			With FluteSpeedUnit_Label
				.ForeColor = System.Drawing.SystemColors.ControlText
				.BackColor = System.Drawing.SystemColors.Control
				.Enabled = True
			End With

			With FluteSpeed_Text
				.ForeColor = System.Drawing.SystemColors.ControlText
				.BackColor = System.Drawing.SystemColors.Window
				.Enabled = True
			End With

		Else

			' These two labels are disabled directly; the loop below then greys the frame's
			' controls by type.
			Flute_Label1.Enabled = False
			FlutePress_Label.Enabled = False
			'フルート設定系をまとめて初期化(input型のみ)
			For ii = 0 To FluteSettingFrame.Controls.Count - 1
				If TypeOf FluteSettingFrame.Controls.Item(ii) Is System.Windows.Forms.CheckBox Then
				ElseIf TypeOf FluteSettingFrame.Controls.Item(ii) Is System.Windows.Forms.TextBox Then
					FluteSettingFrame.Controls.Item(ii).ForeColor = System.Drawing.Color.Gray
					FluteSettingFrame.Controls.Item(ii).BackColor = System.Drawing.Color.LightGray
					FluteSettingFrame.Controls.Item(ii).Enabled = False
				Else
					FluteSettingFrame.Controls.Item(ii).ForeColor = System.Drawing.Color.Gray
					FluteSettingFrame.Controls.Item(ii).BackColor = System.Drawing.SystemColors.Control
					FluteSettingFrame.Controls.Item(ii).Enabled = False
				End If
			Next
		End If
	End Sub

	''' <summary>
	''' Delete only acts on a whole-row selection: with 12 columns, a single selected cell gives 1
	''' &lt; 12 and nothing happens, while a full row selection gives 12 and proceeds.
	''' </summary>
	Private Sub Conditions_DataGrid_KeyDon(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Conditions_DataGrid.KeyDown

		If eventArgs.KeyCode = System.Windows.Forms.Keys.Delete Then

			Dim selectCellCount As Short = CShort(Conditions_DataGrid.SelectedCells.Count)
			If selectCellCount < Conditions_DataGrid.Columns.Count Then
				Exit Sub
			End If


			Conditions_DataGrid_Delet()

		End If
	End Sub

	Private Sub Cond_Add_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cond_Add_Button.Click
		AddConditionLine()
	End Sub

	''' <summary>
	''' Inserts a condition just above the trailing dummy row, adds the matching grdJoken row and
	''' index-list entry, and fills unit and tool from the base combos.
	''' </summary>
	Private Sub AddConditionLine()
		Dim newBaseStationLine As Short
		Dim newToolLine As Short

		' Rows.Count includes the dummy row, so 101 rows (100 conditions plus dummy) is the limit;
		' at 100 rows one more may still be added.
		If Conditions_DataGrid.Rows.Count > 100 Then
			MsgBox(My.Resources.str1347)
			Exit Sub
		End If

		' Inserting at Count-1 keeps the dummy row last; e.g. 3 rows (2 conditions + dummy) insert
		' at 2, Count becomes 4, and newBaseStationLine = 4 - 2 = 2.
		Conditions_DataGrid.Rows.Insert(Conditions_DataGrid.Rows.Count - 1)
		newBaseStationLine = CShort(Conditions_DataGrid.Rows.Count) - 2

		'grdJokenにも行を追加
		If Conditions_DataGrid_grdJokenIndexList.Count = 0 Then
			' With no conditions yet, the first grdJoken row goes just before grdJoken's last row.
			newToolLine = CShort(grdJoken.Rows.Count - 1)
		Else
			' Otherwise it goes right after the previous condition's grdJoken row, e.g. previous
			' entry 5 gives 6, which keeps adjacent conditions on adjacent grdJoken rows for
			' ConditionUpDown.
			newToolLine = Conditions_DataGrid_grdJokenIndexList.Item(newBaseStationLine - 1)
			newToolLine = newToolLine + CShort(1)
		End If
		grdJoken.Rows.Insert(newToolLine, "")
		' Appending keeps the list index equal to the condition's row index in
		' Conditions_DataGrid.
		Conditions_DataGrid_grdJokenIndexList.Add(newToolLine)

		grdJoken.Item(grdJoken_CONDNO_Column.Index, newToolLine).Value = lCondNo

		' OutputNum is the list count after the append, i.e. the 1-based position of the new last
		' condition.
		Conditions_DataGrid.Item(OutputNum_Column.Index, newBaseStationLine).Value = Conditions_DataGrid_grdJokenIndexList.Count
		Conditions_DataGrid.Item(Unit_Column.Index, newBaseStationLine).Value = BaseStation_Combo.Text
		grdJoken.Item(grdJoken_UNIT_Column.Index, newToolLine).Value = getUnitIDFromName(BaseStation_Combo.Text)
		Conditions_DataGrid.Item(Tool_Column.Index, newBaseStationLine).Value = BaseTool_Combo.Text
		grdJoken.Item(grdJoken_TOOLNO_Column.Index, newToolLine).Value = getToolIDFromName(BaseTool_Combo.Text)

		'パラメータを初期化
		conditionParamReset_ToolChanged(newBaseStationLine)

		' The new row plus the dummy make at least two rows, so deletion becomes available.
		If Conditions_DataGrid.Rows.Count > 1 Then
			Cond_Del_Button.Enabled = True
		End If

	End Sub

	''' <summary>
	''' Captures the combo editor of the output-condition column and attaches the selection handler;
	''' the "CAMLINK2_comment" layer row gets no handler and loses selection, so its condition
	''' cannot be changed here.
	''' </summary>
	Private Sub Cond_LayerDataGrid_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles Cond_LayerDataGrid.EditingControlShowing

		If TypeOf e.Control Is DataGridViewComboBoxEditingControl Then
			Dim dGrid As DataGridView = sender

			If dGrid.CurrentCell.OwningColumn.Index = Cond_OutputConditionColumn.Index Then
				Cond_LayerDataGridOutputConditionComboBox = e.Control
				' Removing first means a second showing of the editor does not attach the handler
				' twice.
				RemoveHandler Cond_LayerDataGridOutputConditionComboBox.SelectedIndexChanged, AddressOf Cond_OutputConditionComboBox_SelectedIndexChanged
				Dim currentRow As Short = CShort(dGrid.CurrentCell.RowIndex)
				Dim eachLayerName As String = Cond_LayerDataGrid.Item(Cond_LayerNameColumn.Index, currentRow).Value
				If eachLayerName = "CAMLINK2_comment" Then
					Cond_LayerDataGrid.ClearSelection()
					Cond_LayerDataGrid.CurrentCell = Nothing
					Exit Sub
				End If
				' The handler is attached each time the editor appears, after any earlier
				' attachment has been removed. It also removes itself once a selection has been stored.
				AddHandler Cond_LayerDataGridOutputConditionComboBox.SelectedIndexChanged, AddressOf Cond_OutputConditionComboBox_SelectedIndexChanged
			End If
		End If

	End Sub

	''' <summary>
	''' Validates and stores a layer's newly chosen output condition in nowLayerTableData. A
	''' rejected choice sets outputConditionErr and moves the current cell away and back, so the
	''' edit ends, the cell is redrawn from unchanged data, and CellEnter does not reopen the
	''' dropdown.
	''' </summary>
	Private Sub Cond_OutputConditionComboBox_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Dim cCombo As DataGridViewComboBoxEditingControl = sender
		Dim cRow As Short = CShort(Cond_LayerDataGrid.CurrentCell.RowIndex)
		Dim lData As LayerTable = nowLayerTableData(cRow)
		Dim tomboLayerID As Short

		' For a drawing with tombo info, a layer whose conditionID is -1 may not be given a
		' condition here.
		If jele3(Eizumenid).TomboInfoStruct.Tomboflag = True Then
			If lData.conditionID = -1 Then

				MsgBox(My.Resources.str1348)
				outputConditionErr = True
				' Moving to the last row's order column ends the combo edit before the condition
				' cell is refreshed from the stored data.
				Cond_LayerDataGrid.CurrentCell = Cond_LayerDataGrid(Cond_OutputOrderColumn.Index, nowLayerTableData.Count - 1)
				Cond_updateOutputConditionCell(cRow)
				Cond_LayerDataGrid.CurrentCell = Cond_LayerDataGrid(Cond_OutputConditionColumn.Index, cRow)
				Exit Sub
			End If
		End If


		' -1 means "not output" and 0 an entry that stores nothing; any other value is a cut
		' condition ID.
		Dim selectCondID As Short = Cond_getCutConditionIDFromComboIndex(cCombo.SelectedIndex)

		If selectCondID = -1 Then

			'出力条件→非出力を選択した場合、レイヤに検知があったら退避モードに

			tomboLayerID = LayerDataEdit.getTomboLayerIDFromLayerData(nowLayerTableData)

			' Setting "not output" is refused when a tombo layer exists and it is another layer
			' than this one.
			If Not tomboLayerID = -1 And Not tomboLayerID = lData.layerID Then
				System.Windows.Forms.MessageBox.Show(My.Resources.str0827, My.Resources.str0802, MessageBoxButtons.OK)
				outputConditionErr = True
				Cond_LayerDataGrid.CurrentCell = Cond_LayerDataGrid.Item(Cond_OutputOrderColumn.Index, nowLayerTableData.Count - 1)
				Cond_updateOutputConditionCell(cRow)
				Cond_LayerDataGrid.CurrentCell = Cond_LayerDataGrid.Item(Cond_OutputConditionColumn.Index, cRow)
				Exit Sub
			End If

			lData.output = False
		End If

		' The handler stays attached here, so another pick in the same open dropdown is still
		' handled.
		If selectCondID = 0 Then
			'除外や地番共通が選択中の場合、更に選択するの場合
			Exit Sub
		End If

		lData.conditionID = selectCondID 'クリックの際に選択されたCutConditionID
		' The modified copy is written back so the layer table keeps the new condition.
		nowLayerTableData(cRow) = lData

		If selectCondID = -1 Then
			Cond_updateOutputIconCell(cRow)
		Else
			LayerDataEdit.ChangedConditionName = cCombo.Items(cCombo.SelectedIndex)
		End If

		' Detaching after a stored choice stops later index changes of this editor from re-running
		' the validation.
		RemoveHandler Cond_LayerDataGridOutputConditionComboBox.SelectedIndexChanged, AddressOf Cond_OutputConditionComboBox_SelectedIndexChanged


	End Sub

	''' <summary>
	''' Appends the trailing dummy row that AddConditionLine inserts above and that delete and move
	''' skip; its data columns are disabled, while unit and tool columns are left as they are.
	''' </summary>
	Private Sub AddConditionDummyLine()

		Conditions_DataGrid.Rows.Add()
		Dim dummyRow As Short = CShort(Conditions_DataGrid.Rows.Count) - 1
		Conditions_DataGrid_SetEnable(OutputNum_Column.Index, dummyRow, False)
		Conditions_DataGrid_SetEnable(Blade_Column.Index, dummyRow, False)
		Conditions_DataGrid_SetEnable(Press_Column.Index, dummyRow, False)
		Conditions_DataGrid_SetEnable(ZPos_Column.Index, dummyRow, False)
		Conditions_DataGrid_SetEnable(Speed_Column.Index, dummyRow, False)
		Conditions_DataGrid_SetEnable(CuttingCount_Column.Index, dummyRow, False)
		Conditions_DataGrid_SetEnable(UpDownCut_Column.Index, dummyRow, False)
		Conditions_DataGrid_SetEnable(Rpm_Column.Index, dummyRow, False)
		Conditions_DataGrid_SetEnable(ZSpeed_Column.Index, dummyRow, False)
		Conditions_DataGrid_SetEnable(VUncut_Column.Index, dummyRow, False)
		Conditions_DataGrid_SetEnable(VOffset_Column.Index, dummyRow, False)

	End Sub

	Private Sub Cond_LayerDataGrid_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Cond_LayerDataGrid.CellEnter

		Dim cGrid As DataGridView = sender
		' Ignores cell entry until the dialog has finished loading.
		If CondSetDialogLoad = False Then
			Exit Sub
		End If

		If cGrid.Columns(e.ColumnIndex).Index = Cond_OutputConditionColumn.Index Then
			If outputConditionErr = False Then
				' Sending F4 opens the combo dropdown as soon as the condition cell is entered;
				' after a rejected choice the flag is consumed instead, so the dropdown stays
				' closed once.
				System.Windows.Forms.SendKeys.Send("{F4}")
			Else
				outputConditionErr = False
			End If
		End If

	End Sub

	''' <summary>
	''' Deletes the current condition row and its grdJoken row, then closes up the index list and
	''' OutputNum. Example: map [5,6,7,8], delete row 1: grdJoken row 6 goes, entries for rows 2 and
	''' 3 become 6 and 7, the list becomes [5,6,7], and OutputNum 3,4 become 2,3.
	''' </summary>
	Private Sub Conditions_DataGrid_Delet()

		If Conditions_DataGrid.Rows.Count = 0 Then Exit Sub

		Dim ii As Short
		Dim lineIndex As Short
		Dim lCount As Short
		Dim allSelectFlag As Boolean
		Dim i As Short
		Dim scell As System.Windows.Forms.DataGridViewCell
		Dim currentRow As Short = CShort(Conditions_DataGrid.CurrentCell.OwningRow.Index)
		Dim currentCol As Short = CShort(Conditions_DataGrid.CurrentCell.OwningColumn.Index)
		Dim targetIndex As Short
		Dim targetNo As Short


		If currentRow < 0 Then Exit Sub 'ヘッダー等のクリックは無視
		If Conditions_DataGrid.Rows.Count - 1 = currentRow Then Exit Sub 'ダミーライン



		'削除時に選択されている複数セルの内、第一選択セルが行数、第二選択以降セルが行方向に複数選択している場合のみ削除を実施。
		'でなければエラーメッセージ


		Dim count As System.Int64 = Conditions_DataGrid.SelectedCells.Count - 1
		' Index 0 is skipped; with one selected cell the loop does not run. Cells on other rows
		' are allowed only when exactly one full row is selected.
		For lCount = 1 To CShort(count)

			scell = Conditions_DataGrid.SelectedCells(lCount)

			If currentRow <> scell.RowIndex Then
				If Conditions_DataGrid.SelectedRows.Count <> 1 Then
					MsgBox(My.Resources.str1315)
					Exit Sub
				End If
			End If

		Next lCount

		'削除する行番号を取得
		targetIndex = Conditions_DataGrid_grdJokenIndexList.Item(currentRow)
		' The grdJoken row is removed first, so every later grdJoken row moves up by one.
		grdJoken.Rows.RemoveAt(targetIndex)


		' The later entries are shifted while the list still has its original positions, before
		' RemoveAt changes them.
		For ii = currentRow + 1 To Conditions_DataGrid_grdJokenIndexList.Count - 1
			lineIndex = Conditions_DataGrid_grdJokenIndexList.Item(ii)
			lineIndex = lineIndex - 1
			Conditions_DataGrid_grdJokenIndexList.Item(ii) = lineIndex
		Next

		Conditions_DataGrid_grdJokenIndexList.RemoveAt(currentRow)

		' Stops at Count-2 so the dummy row gets no number; done before removing the row so ii
		' still points at the original rows.
		For ii = currentRow + 1 To Conditions_DataGrid.Rows.Count - 2
			targetNo = CShort(Conditions_DataGrid.Item(OutputNum_Column.Index, ii).Value)
			targetNo = targetNo - 1
			Conditions_DataGrid.Item(OutputNum_Column.Index, ii).Value = targetNo
		Next

		Conditions_DataGrid.Rows.RemoveAt(currentRow)

		' Only the dummy row is left, so there is nothing to delete.
		If Conditions_DataGrid.Rows.Count = 1 Then
			Cond_Del_Button.Enabled = False
		End If

	End Sub

	Private Sub Cond_Up_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cond_Up_Button.Click
		ConditionUpDown(True)
	End Sub

	Private Sub Cond_LayerDataGrid_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Cond_LayerDataGrid.CellContentClick

		Dim dGrid As DataGridView = sender

		If e.RowIndex = -1 Or e.ColumnIndex = -1 Then
			Exit Sub
		End If
		Dim CurrentRow As Short = CShort(dGrid.Rows(e.RowIndex).Index)
		Dim CurrentCol As Short = CShort(dGrid.Columns(e.ColumnIndex).Index)

		If CurrentCol = Cond_OutputIconColumn.Index Then
			Cond_OutputIconColumn_CellContentClick(CurrentRow, CurrentCol)
		End If


	End Sub

	Private Sub Cond_Down_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cond_Down_Button.Click
		ConditionUpDown(False)
	End Sub

	Private Sub Cond_LayerDataGrid_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Cond_LayerDataGrid.CellEndEdit

	End Sub

	''' <summary>
	''' Swaps the current condition with its neighbour in both grids; the index list stays as it is
	''' because row values are swapped, not rows.
	''' </summary>
	Private Sub ConditionUpDown(ByVal UpMove As Boolean)

		If Conditions_DataGrid.Rows.Count = 1 Then
			Exit Sub
		End If
		Dim targetLineIndex As Short
		Dim ii As Short
		Dim scell As System.Windows.Forms.DataGridViewCell
		Dim targetRow As Short = CShort(Conditions_DataGrid.CurrentCell.OwningRow.Index)
		Dim targetCol As Short = CShort(Conditions_DataGrid.CurrentCell.OwningColumn.Index)
		Dim nextSortLeft As Short
		Dim nextSortRight As Short

		'カレントセルのある行インデックス取得
		'ヘッダー等押された場合は何もしない
		If targetRow < 0 Then Exit Sub

		If UpMove Then
			'移動先となる行がない場合は何もしない
			If targetRow = 0 Then Exit Sub
			'移動可能な行にダミー行があった場合何もしない
			If Conditions_DataGrid.Rows.Count - 1 = targetRow Then Exit Sub
		Else
			' A downward move needs a condition below, so neither the dummy row nor the last
			' condition moves down.
			If Conditions_DataGrid.Rows.Count - 1 = targetRow Or Conditions_DataGrid.Rows.Count - 2 = targetRow Then Exit Sub
		End If

		'選択されている複数セルの内、第一選択セルが行数、第二選択以降セルが行方向に複数選択している場合のみ実施。
		'でなければエラーメッセージ

		Dim count As System.Int64 = Conditions_DataGrid.SelectedCells.Count - 1
		' Same selection rule as deletion: another row may be included only when exactly one full
		' row is selected.
		For ii = 1 To CShort(count)
			scell = Conditions_DataGrid.SelectedCells(ii)

			If targetRow <> scell.RowIndex Then
				If Conditions_DataGrid.SelectedRows.Count <> 1 Then
					MsgBox(My.Resources.str1315)
					Exit Sub
				End If
			End If

		Next ii

		targetLineIndex = Conditions_DataGrid_grdJokenIndexList.Item(targetRow)
		If targetLineIndex = -1 Then
		End If

		'grdJokenの行交換処理
		If UpMove Then
			' Relies on the neighbouring condition's grdJoken row being the adjacent one, which
			' AddConditionLine and the delete shift keep.
			swapRow_DataGridView(grdJoken, targetLineIndex, targetLineIndex - 1)
		Else
			swapRow_DataGridView(grdJoken, targetLineIndex, targetLineIndex + 1)
		End If

		'Condition_DataGridの表示を入れ替え
		'出力順を入れ替え
		If UpMove Then
			' Numbers are adjusted before the swap so they end up in position order: moving row 2
			' (3) up makes it 2 and row 1 becomes 3; after the swap row 1 shows 2 and row 2 shows
			' 3.
			Conditions_DataGrid.Item(OutputNum_Column.Index, targetRow).Value -= 1
			Conditions_DataGrid.Item(OutputNum_Column.Index, targetRow - 1).Value += 1
			swapRow_DataGridView(Conditions_DataGrid, targetRow, targetRow - 1)
		Else
			Conditions_DataGrid.Item(OutputNum_Column.Index, targetRow).Value += 1
			Conditions_DataGrid.Item(OutputNum_Column.Index, targetRow + 1).Value -= 1
			swapRow_DataGridView(Conditions_DataGrid, targetRow, targetRow + 1)
		End If

		If UpMove Then
			Conditions_DataGrid.ClearSelection()
			' The current cell follows the moved row, so pressing the button again keeps moving
			' the same condition.
			Conditions_DataGrid.CurrentCell = Conditions_DataGrid.Item(OutputNum_Column.Index, targetRow - 1)
		Else
			Conditions_DataGrid.ClearSelection()
			Conditions_DataGrid.CurrentCell = Conditions_DataGrid.Item(OutputNum_Column.Index, targetRow + 1)
		End If


	End Sub

	''' <summary>
	''' Swaps only the cell values of two rows through a temporary DataTable row whose columns are
	''' named by header text; cell styles and enabled state stay with the row position.
	''' </summary>
	Private Sub swapRow_DataGridView(ByVal targetDataGrid As DataGridView, ByVal row1 As Short, ByVal row2 As Short)

		Dim dtw As New DataTable
		Dim ii As Short
		Dim drt As DataRow

		For ii = 0 To targetDataGrid.Columns.Count - 1
			dtw.Columns.Add(targetDataGrid.Columns(ii).HeaderText)
		Next

		'一時保存用データ行の作成
		drt = dtw.NewRow

		'詰替用に移し替え
		For ii = 0 To targetDataGrid.Columns.Count - 1
			drt(ii) = targetDataGrid.Item(ii, row1).Value
		Next

		'行の入れ替え
		For ii = 0 To targetDataGrid.Columns.Count - 1
			targetDataGrid.Item(ii, row1).Value = targetDataGrid.Item(ii, row2).Value
		Next

		For ii = 0 To targetDataGrid.Columns.Count - 1
			targetDataGrid.Item(ii, row2).Value = drt(ii)
		Next

	End Sub

	''' <summary>
	''' Greys a disabled combo with LightGray and restores the Window background when enabled.
	''' </summary>
	Public Sub setComboEnabled(ByRef targetCombo As System.Windows.Forms.ComboBox, ByVal setEnabled As Boolean)
		If setEnabled = True Then
			targetCombo.Enabled = True
			targetCombo.BackColor = System.Drawing.SystemColors.Window
		Else
			targetCombo.Enabled = False
			targetCombo.BackColor = System.Drawing.Color.LightGray
		End If
	End Sub

	''' <summary>
	''' Rebuilds the base tool list: the selected unit's own tools when units are chosen, else every
	''' tool when names are chosen, then tool numbers 1..MaxToolNo after any names when numbers are
	''' chosen.
	''' </summary>
	Private Sub setBaseTool_Combo(ByVal unitID As Short)
		Dim ii As Short

		BaseTool_Combo.Items.Clear()
		BaseTool_Combo.SelectedIndex = -1

		'PREMIER以外 -> 単位を選択する場合は所有工具から
		If CFGFileData.Tool.UnitSelect = True Then
			' unitID is 1-based; an out-of-range value such as 0 leaves the list empty and also
			' skips the number entries below.
			If unitID < 1 Then Exit Sub
			If unitID > CFGFileData.Tool.UnitData.Count Then Exit Sub
			For ii = 0 To CFGFileData.Tool.NumberOfTool - 1
				If CFGFileData.Tool.UnitData(unitID - 1).SelectTool(ii) = True Then
					BaseTool_Combo.Items.Add(GetStrResID(CFGFileData.Tool.ToolData(ii).Name))
				End If
			Next

		Else
			'単位を選択しない場合は・・・登録されている工具名振り分け変更可もしくは限定の場合は工具の登録数だけ
			If CFGFileData.Tool.ToolNameSelect = True Then
				For ii = 0 To CFGFileData.Tool.NumberOfTool - 1
					BaseTool_Combo.Items.Add(GetStrResID(CFGFileData.Tool.ToolData(ii).Name))
				Next
			Else
				'工具番号選択の場合は、0号から
			End If
		End If

		'工具番号選択の場合は
		If CFGFileData.Tool.ToolNumberSelect = True Then
			For ii = 1 To CFGFileData.Tool.MaxToolNo 'PREMIER工具番号の場合に1から
				BaseTool_Combo.Items.Add(ii.ToString)
			Next
		Else
			'工具名選択の場合には基準工具無し
		End If

	End Sub

	''' <summary>
	''' Each detail option's check box follows its Active flag, and its parameter controls are
	''' enabled only when the option is active and checked; the circle angle options have no check
	''' box and follow the flag alone.
	''' </summary>
	Private Sub SetDetealSettingTabEnable()

		If CondSet_DetealSettingActive.CutAngleForCircle_Active = False Then
			CutAngleForCircle_360_Option.Enabled = False
			CutAngleForCircle_390_Option.Enabled = False
		Else
			CutAngleForCircle_360_Option.Enabled = True
			CutAngleForCircle_390_Option.Enabled = True
		End If

		If CondSet_DetealSettingActive.ArcCutSpeed_Active = False Then
			ArcCutSpeed_Check.Enabled = False
		Else
			ArcCutSpeed_Check.Enabled = True

		End If

		If CondSet_DetealSettingActive.StartPenPressCorrect_Active = False Then
			StartPenPressCorrect_Check.Enabled = False
			StartPenPressCorrect_ParamEnabledSet(False)
		Else
			StartPenPressCorrect_Check.Enabled = True
			StartPenPressCorrect_ParamEnabledSet(StartPenPressCorrect_Check.Checked)

		End If

		If CondSet_DetealSettingActive.Mindiameter_Active = False Then
			MinDiameter_Check.Enabled = False
			MinDiameter_ParamEnabledSet(False)
		Else
			MinDiameter_Check.Enabled = True
			MinDiameter_ParamEnabledSet(MinDiameter_Check.Checked)
		End If

		If CondSet_DetealSettingActive.CircleThetaCorrect_Active = False Then
			CircleThetaCorrect_Check.Enabled = False
			CircleThetaCorrect_ParamEnabledSet(False)
		Else
			CircleThetaCorrect_Check.Enabled = True
			CircleThetaCorrect_ParamEnabledSet(CircleThetaCorrect_Check.Checked)
		End If

		If CondSet_DetealSettingActive.CircleCutCount_Active = False Then
			CircleCutCount_Check.Enabled = False
			CircleCutCount_ParamEnabledSet(False)
		Else
			CircleCutCount_Check.Enabled = True
			CircleCutCount_ParamEnabledSet(CircleCutCount_Check.Checked)
		End If

		If CondSet_DetealSettingActive.Flute_Active = False Then
			' An inactive flute option is also unchecked, so it is not left selected while
			' disabled.
			Flute_Check.CheckState = System.Windows.Forms.CheckState.Unchecked
			Flute_Check.Enabled = False
			Flute_ParamEnabledSet(False)
		Else
			Flute_Check.Enabled = True
			Flute_ParamEnabledSet(Flute_Check.Checked)
		End If

	End Sub

	''' <summary>
	''' With "cm/s" configured, mm/s values are divided by 10, e.g. 250 becomes 25; any other unit
	''' string is returned unchanged.
	''' </summary>
	Public Function ChangeSpeedUnit_mmToPlotterUnit(ByVal SpeedParam As Single) As Single


		If CFGFileData.Config.SpeedUnit = "cm/s" Then

			' The product with 0.1 is Double, hence the conversion back to Single.
			ChangeSpeedUnit_mmToPlotterUnit = CSng(SpeedParam * 0.1)

		Else
			ChangeSpeedUnit_mmToPlotterUnit = SpeedParam


		End If


	End Function

	''' <summary>
	''' Inverse of ChangeSpeedUnit_mmToPlotterUnit: 25 cm/s becomes 250 mm/s; other units pass
	''' through.
	''' </summary>
	Public Function ChangeSpeedUnit_PlotterUnitTomm(ByVal SpeedParam As Single) As Single


		If CFGFileData.Config.SpeedUnit = "cm/s" Then

			ChangeSpeedUnit_PlotterUnitTomm = SpeedParam * 10
		Else

			ChangeSpeedUnit_PlotterUnitTomm = SpeedParam

		End If

	End Function

	Private Sub SetCondLayerDataGridView()

		Cond_OutputOrderColumn.HeaderText = My.Resources.str0803
		Cond_ShowIconColumn.HeaderText = My.Resources.str0805
		Cond_OutputIconColumn.HeaderText = My.Resources.str0806
		Cond_ColorColumn.HeaderText = My.Resources.str0807
		Cond_LayerNameColumn.HeaderText = My.Resources.str0808
		Cond_OutputConditionColumn.HeaderText = My.Resources.str0809


		' The grid is filled only when CheckLayerDataExists returns False for the current drawing.
		If LayerDataEdit.CheckLayerDataExists(Eizumenid) = False Then
			DispProcess = True
			Cond_LayerDataGrid.Enabled = True
			Cond_LayerDataGrid.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
			Cond_LayerDataGrid.RowsDefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
			' Edits in the grid go into nowLayerTableData, the copy, and not into layerTableData
			' itself.
			LayerDataEdit.CopyLayerListData(layerTableData(Eizumenid), nowLayerTableData)
			' The column's items are added before the rows are filled, since a combo cell's value
			' must be one of its column's items.
			Cond_updateOutputConditionComboList()
			Cond_updateLayerDataGrid()

			If commentOutputStatus = 0 Then
				' Computed only while the status is still 0, so later calls keep the first result.
				commentOutputStatus = commentExist()
			End If
		End If

	End Sub

	''' <summary>
	''' Appends two fixed entries and then one per cut condition name, so cut conditions start at
	''' combo index 2.
	''' </summary>
	Private Sub Cond_updateOutputConditionComboList()

		Cond_OutputConditionColumn.Items.Add(My.Resources.str0811) '(未出力)　⑨出力条件から「0-出力しない」を削除
		Cond_OutputConditionColumn.Items.Add(My.Resources.str1465) '(除外もしくは地図共通)　⑥地図共通追加

		grdCutConditionNameLoad()

		Dim lCount As Integer
		For lCount = 0 To grdCutConditionName.Rows.Count - 1
			Cond_OutputConditionColumn.Items.Add(grdCutConditionName.Item(grdCutConditionName_CutConditionName_Column.Index, lCount).Value)
		Next

	End Sub


#End Region
End Class

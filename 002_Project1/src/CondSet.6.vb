' Drives a grid-based condition editor and its option buttons. The grid's SelectionChanged handler
' checks the row being left, keeps the current cell within MaxJokenRows, keeps the selection to
' one row, and opens a cutter picker when an empty column-3 cell is entered. The option handlers
' write fixed values into the grdCondSet row that FindCondSetID returns. The test button validates
' the input, then rewrites column 2 from TempCondition. The shared flags CheckProcess, DispProcess
' and SetProcess are raised around programmatic cell moves so that the nested SelectionChanged
' events return at once.
Imports System.Windows.Forms.GroupBox  'グループボックスコントロー
Imports System.Windows.Forms.Control
Imports VB = Microsoft.VisualBasic

Partial Friend Class CondSet
	Inherits System.Windows.Forms.Form


	Private Sub EditGrid_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles EditGrid.SelectionChanged
	Dim ROW, COL, BUFF, DEFROW As Short
		Dim EditGridSelectedCells As System.Windows.Forms.DataGridViewSelectedCellCollection
		
		' A set flag means the selection change comes from this form's own code, so no checking is
		' done for it.
		If CheckProcess = True Or DispProcess = True Or SetProcess = True Then Exit Sub
		
		If bDragged = True Then Exit Sub
		
		FirstKeyIn = False
		
		fGridCutterErr = False '0の時にも一応0一度クリア 1997.9.5
		
		' Column 7 of rows 0 to 99 is rounded to the nearest 1000, skipping empty cells. For
		' example, 3500 becomes 4000, but 2500 gives Math.Round(2.5) = 2, which is 2000, because
		' Math.Round rounds halves to even.
		If CFGFileData.Config.Milling Then
			'フライス支援 Mod START
			'Mod 2000.11.21
            Dim sense As Object
            For sense = 0 To 99
                If Not EditGrid(7, sense).Value.Equals(String.Empty) Then
                    EditGrid(7, sense).Value = CStr(System.Math.Round(Val(EditGrid(7, sense).Value) / 1000) * 1000)
                End If
            Next sense
			'フライス支援 Mod END
		End If
		
		' On the first selection change the starting column and row are recorded. The row is
		' clamped to MaxJokenRows, and DispProcess is set so that the clamping move is not itself
		' handled.
		If GridFocusFlag = False Then
			GridFocusFlag = True
			SelectedCol = EditGrid.CurrentCell.ColumnIndex
			
			If EditGrid.CurrentCell.RowIndex > MaxJokenRows Then
				SelectedRow = MaxJokenRows
				DispProcess = True
				EditGrid.CurrentCell = EditGrid.Item(EditGrid.CurrentCell.ColumnIndex, MaxJokenRows)
				DispProcess = False
			Else
				SelectedRow = EditGrid.CurrentCell.RowIndex
			End If
		End If

        ' These values capture the newly selected cell before any check moves the cursor. BUFF is
        ' the row to return to if the old row passes its check.
        DEFROW = EditGrid.CurrentCell.RowIndex
        COL = EditGrid.CurrentCell.ColumnIndex
        BUFF = EditGrid.CurrentCell.RowIndex
        COL = EditGrid.CurrentCell.ColumnIndex
        ROW = EditGrid.CurrentCell.RowIndex
        COL = EditGrid.CurrentCell.ColumnIndex
		
		EditGridSelectedCells = EditGrid.SelectedCells
		
		
		' Moving to another row triggers a check of the row being left, SelectedRow.
		If SelectedRow <> EditGrid.CurrentCell.RowIndex And CheckProcess = False And DispProcess = False And SetProcess = False Then
			
			' The last allowed row is first tested with BottomGyoCheck. When that returns True,
			' the cursor may move on but is capped at MaxJokenRows.
			If SelectedRow = MaxJokenRows Then
				If Not BottomGyoCheck(SelectedRow) Then
					' A failed row check leaves the cursor where it is. In column 3,
					' fGridCutterErr makes the cutter-dialog step further down skip the dialog.
					If Not GyoCheck(SelectedRow) Then
						'カレントが変わる場合、シーケンスチェックをおこなう 0が
						'入っているとカレントが戻らぬので対策 0の時に値を入れる
						If EditGrid.CurrentCell.ColumnIndex = 3 Then
							fGridCutterErr = True
						End If
						
						EditGrid.Focus()
						DispProcess = True
						EditGrid.ClearSelection()
						EditGrid.CurrentCell.Selected = True
						DispProcess = False
					Else
						DispProcess = True
						EditGrid.CurrentCell = EditGrid.Item(COL, BUFF)
						DispProcess = False
					End If
				Else
					' A target past the last allowed row is pulled back to MaxJokenRows in the
					' same column.
					If BUFF > (MaxJokenRows - 1) Then
						DispProcess = True
						EditGrid.CurrentCell = EditGrid.Item(COL, MaxJokenRows)
						EditGrid.ClearSelection()
						EditGrid.CurrentCell.Selected = True
						DispProcess = False
					Else
						DispProcess = True
						EditGrid.CurrentCell = EditGrid.Item(COL, BUFF)
						DispProcess = False
					End If
				End If
			Else
				' On the other rows only GyoCheck applies. Failure re-selects the current cell,
				' and success moves to row BUFF.
				If Not GyoCheck(SelectedRow) Then
					'カレントが変わる場合、シーケンスチェックをおこなう 0が
					'入っているとカレントが戻らぬので対策 0の時に値を入れる
					If EditGrid.CurrentCell.ColumnIndex = 3 Then
						fGridCutterErr = True
					End If
					
					EditGrid.Focus()
					DispProcess = True
					EditGrid.ClearSelection()
					EditGrid.CurrentCell.Selected = True
					DispProcess = False
				Else
					DispProcess = True
					EditGrid.CurrentCell = EditGrid.Item(COL, BUFF)
					DispProcess = False
				End If
			End If
		End If
		
		' Cells selected outside row BUFF are deselected. DispProcess keeps these changes from
		' re-entering the handler.
		DispProcess = True
		Dim KLP As System.Windows.Forms.DataGridViewCell
		For	Each KLP In EditGridSelectedCells
			If KLP.RowIndex <> BUFF Then
				KLP.Selected = False
			End If
		Next KLP
		DispProcess = False
		
		
		SelectedCol = EditGrid.CurrentCell.ColumnIndex
		
		'行選択になってしまうと､クリックした際行選択になってしまうので修正
		'Mod START 2000.12.01
		DispProcess = True
		
		' Exactly 9 selected cells turns into a selection of the whole current row. Any other
		' count is reduced to the current cell alone.
		If EditGrid.SelectedCells.Count <> 9 Then
			EditGrid.ClearSelection()
			EditGrid.CurrentCell.Selected = True
		Else
			EditGrid.Rows(EditGrid.CurrentCell.RowIndex).Selected = True
		End If
		
		'Mod END 2000.12.01
		
		DispProcess = False
		
		' This clamp is repeated here because the checks above may have moved the current cell.
		If EditGrid.CurrentCell.RowIndex + 1 > MaxJokenRows Then
			DispProcess = True
			SelectedRow = MaxJokenRows
			EditGrid.ClearSelection()
			EditGrid.CurrentCell = EditGrid.Item(EditGrid.CurrentCell.ColumnIndex, MaxJokenRows)
			EditGrid.CurrentCell.Selected = True
			DispProcess = False
		Else
			SelectedRow = EditGrid.CurrentCell.RowIndex
		End If
		GridVisibleLocate()
		
		' Entering an empty cell in column 3 opens the SelectCutter dialog, unless FgrdDblClick
		' marks a double click, which only clears that flag. The grid and the three MinDiameter
		' inputs stay disabled while the dialog is open.
		If EditGrid.CurrentCell.ColumnIndex = 3 Then
			If EditGrid.CurrentCell.Value = "" Then
				If Not FgrdDblClick Then
					Err.Clear()
					EobjSetProp.TempCutterName = ""
					MinDiameter_Text.Enabled = False
					MinDiameterPress_Text.Enabled = False
					MinDiameterSpeed_Text.Enabled = False
					EditGrid.Enabled = False
					' An earlier failed row check skips the dialog and sets Err.Number to 1. That
					' value later prevents any cutter from being written.
					If fGridCutterErr = True Then
						fGridCutterErr = False
						Err.Number = 1
					Else
						SelectCutter.Close()
						SelectCutter.ShowDialog()
						SelectCutter.Dispose()
					End If
					
					Col4FocusFlag = True
					EditGrid.Enabled = True
					EditGrid.Focus()
					MinDiameter_Text.Enabled = True
					MinDiameterPress_Text.Enabled = True
					MinDiameterSpeed_Text.Enabled = True
					' Err.Number 1, whether set above or left by the dialog, discards the result.
					' Otherwise the chosen cutter ID goes into TempCondition for this row, its
					' name goes into the cell, and CopyCutCondition_Button is disabled.
					If Err.Number = 1 Then
						Err.Clear()
						
					Else
						TempCondition(EditGrid.CurrentCell.RowIndex).CutNo = EobjSetProp.TempCutterID
						EditGrid.CurrentCell.Value = EobjSetProp.TempCutterName
						CopyCutCondition_Button.Enabled = False
					End If
				Else
					FgrdDblClick = False
				End If
			End If
		End If
    End Sub

    ''' <summary>
    ''' Events raised while CondSetDialogLoad is False are ignored. Checking 360 clears the 390
    ''' option and stores 360 in the CircleOverCut column of the row for lCondNo. A FindCondSetID
    ''' result of -1 leaves the grid unchanged.
    ''' </summary>
    Private Sub CutAngleForCircle_360_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CutAngleForCircle_360_Option.CheckedChanged
        Dim CondSetID As Short

        If Not CondSetDialogLoad Then
            Exit Sub
        End If

        If eventSender.Checked Then
            Me.CutAngleForCircle_360_Option.Checked = True
            Me.CutAngleForCircle_390_Option.Checked = False

            CondSetID = FindCondSetID(lCondNo)

            If CondSetID = -1 Then
                Exit Sub
            End If

            Me.grdCondSet(Me.grdCondSet_CircleOverCut_Column.Index, CondSetID).Value = 360
        End If
    End Sub

    ''' <summary>
    ''' This mirrors the 360 handler: it clears the 360 option and stores 390.
    ''' </summary>
    Private Sub CutAngleForCircle_390_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CutAngleForCircle_390_Option.CheckedChanged
        Dim CondSetID As Short

        If Not CondSetDialogLoad Then
            Exit Sub
        End If

        If eventSender.Checked Then
            Me.CutAngleForCircle_360_Option.Checked = False
            Me.CutAngleForCircle_390_Option.Checked = True

            CondSetID = FindCondSetID(lCondNo)

            If CondSetID = -1 Then
                Exit Sub
            End If

            Me.grdCondSet(Me.grdCondSet_CircleOverCut_Column.Index, CondSetID).Value = 390
        End If
    End Sub

    ''' <summary>
    ''' Choosing L stores 0 in the vPos column of the lCondNo row and clears the R option. Nothing
    ''' is stored while loading or when no row is found.
    ''' </summary>
    Private Sub VCutPosL_OptionCheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutPosL_Option.CheckedChanged
        Dim CondSetID As Short

        If Not CondSetDialogLoad Then
            Exit Sub
        End If

        If eventSender.Checked Then
            Me.VCutPosL_Option.Checked = True
            Me.VCutPosR_Option.Checked = False

            CondSetID = FindCondSetID(lCondNo)

            If CondSetID = -1 Then
                Exit Sub
            End If

            Me.grdCondSet(Me.grdCondSet_vPos_Column.Index, CondSetID).Value = 0
        End If
    End Sub

    ''' <summary>
    ''' Choosing R stores 1 in the vPos column and clears the L option.
    ''' </summary>
    Private Sub VCutPosR_OptionCheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles VCutPosR_Option.CheckedChanged
        Dim CondSetID As Short

        If Not CondSetDialogLoad Then
            Exit Sub
        End If

        If eventSender.Checked Then
            Me.VCutPosL_Option.Checked = False
            Me.VCutPosR_Option.Checked = True

            CondSetID = FindCondSetID(lCondNo)

            If CondSetID = -1 Then
                Exit Sub
            End If

            Me.grdCondSet(Me.grdCondSet_vPos_Column.Index, CondSetID).Value = 1
        End If
    End Sub

	Private Sub TestButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TestButton.Click
		'ｾｯﾄ処理 1997.1.23
		
		Dim cnt, MaxRow As Short
		
		DebugGrdJokenOutput()
		
		If testCutConditionNameModeFlag = True Then
			Exit Sub
		End If


        ' Both combo boxes must have text, or the str1032 message is shown and nothing is
        ' processed.
        If ZAICombo.Text = "" Or ATUCombo.Text = "" Then
            Dim ErrMessage As String
            ErrMessage = My.Resources.str1032
            MsgBox(ErrMessage)
            Exit Sub
        Else

            ' A CheckJoken result of 1 stops the run and re-selects only the current cell for
            ' correction.
            If CheckJoken() = 1 Then
                DispProcess = True
                EditGrid.ClearSelection()
                EditGrid.CurrentCell.Selected = True
                EditGrid.Focus()
                DispProcess = False

                Exit Sub
            End If

            Err.Clear()
            CutCheck.ShowDialog()
            CutCheck.Dispose()

            ' Err.Number 1 after the CutCheck dialog aborts the run.
            If Err.Number = 1 Then
                Exit Sub
            End If

            SetProcess = True

            MaxRow = 100
            cnt = 0

            ' The data length is the first row whose column 2 is empty, or 100 if there is none.
            ' For example, if rows 0 to 4 are filled, MaxRow is 5 and rows 0 to 4 are rewritten
            ' from TempCondition. SetProcess keeps the cell moves from triggering row checks.
            For cnt = 0 To 99
                EditGrid.CurrentCell = EditGrid.Item(2, cnt)
                If EditGrid.Item(2, cnt).Value = "" Then
                    MaxRow = cnt
                    Exit For
                End If
            Next cnt

            For cnt = 0 To MaxRow - 1
                EditGrid.CurrentCell = EditGrid.Item(2, cnt)
                EditGrid.Item(2, cnt).Value = CStr(TempCondition(cnt).Number)
            Next cnt

            SetProcess = False
        End If

	End Sub
	Private Sub CondSet_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		' The grid is focused only on the first activation, and only when CondNo is non-zero and
		' ATUCombo has a selection. A zero CondNo just clears fActiveFirst. Otherwise the flag
		' stays set, so a later activation can try again.
		If Etmemory(Eizumenid).CondNo <> 0 And fActiveFirst = True And ATUCombo.SelectedIndex <> - 1 Then
			EditGrid.Focus()
			fActiveFirst = False
		Else
			If Etmemory(Eizumenid).CondNo = 0 And fActiveFirst = True Then
				fActiveFirst = False
			End If
		End If
	End Sub
	''' <summary>
	''' Looks up the cutter name in column 1 of grdPEN by matching pcutterno against the Val of
	''' column 0. The last grid row is not searched.
	''' </summary>
	Public Function GetCutterName(ByRef pcutterno As Short) As String
		Dim CutCount, CutNumber As Short
		Dim PreposCutterCount As Short
		
		Dim CutterName As String
		
		
		'ｶﾂﾀ数
		PreposCutterCount = grdPEN.Rows.Count
		CutterName = ""
		
		For CutCount = 0 To PreposCutterCount - 2
			'ｶﾂﾀ番号
			CutNumber = Val((grdPEN.Item(0, CutCount).Value)) 'doubleに入っていることを忘れるな
			
			If pcutterno = CutNumber Then
				CutterName = grdPEN.Item(1, CutCount).Value
				Exit For
			End If
		Next CutCount
		
		' If no row matched, the loop ends with CutCount equal to Count - 1, so the str1037 text
		' is returned. An empty grid (Count 0, loop bound -2) or a one-row grid (loop bound -1)
		' runs no iterations and also returns that text.
		If CutCount >= PreposCutterCount - 1 Then
			CutterName = My.Resources.str1037 'Make error!
		End If
		
		GetCutterName = CutterName
	End Function
	
	''' <summary>
	''' Direction 0 maps to str1268, and any other value maps to str1269.
	''' </summary>
	Private Function GetCutDirName(ByRef pCutDirection As Short) As String
		
		Select Case pCutDirection
			
			Case 0
				GetCutDirName = My.Resources.str1268
			Case Else
				GetCutDirName = My.Resources.str1269
		End Select
		
	End Function
	
	''' <summary>
	''' This is the inverse of GetCutDirName: only the str1268 text gives 0, and every other string,
	''' including an empty one, gives 1.
	''' </summary>
	Private Function GetCutDirID(ByRef pCutDirection As String) As Short
		
		Select Case pCutDirection
			
			Case My.Resources.str1268
				GetCutDirID = 0
			Case Else
				GetCutDirID = 1
		End Select
		
	End Function


End Class

' Holds part of the cutting-condition form's code, covering three jobs. The first fills one row of
' Conditions_DataGrid from the values held by AddCutConditionDialog, computing a stepped Z
' position and V-uncut value for each pass row. The second copies a whole cutting condition under
' a new ID, adding a name row to grdCutConditionName and duplicating its rows in grdCondSet and
' grdJoken. The third handles key-by-key editing of the fixed 100-row EditGrid, keeping
' PlotModule.TempCondition CutNo values in step with column 3. Form-level flags such as
' FirstKeyIn, DispProcess, FgrdDblClick and bDragged are shared between these handlers.
Option Strict Off
Option Explicit On
Partial Friend Class CondSet
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes every enabled parameter column of the zero-based row changedRow, calling
    ''' Conditions_DataGrid_SetgrdJoken after each cell so the stored condition follows the grid.
    ''' The enabled columns come from the selected tool's flags in tool name mode, or from
    ''' BaseToolParam in tool number mode. When both mode flags are set, both blocks run and the
    ''' second one's values stay in the row.
    ''' </summary>
    Private Sub conditionParam_MakeCondParamSet(ByVal changedRow As Short)

        Dim toolIndex As Short
        Dim ZPosViewParam As Single
        Dim ZPosWorkParam As Single
        Dim ZPosStepParam As Single
        Dim ZPosMarkoffParam As Single
        Dim ZPos1timeParam As Single
        Dim stepCount As Short

        ' Starts at 0 because only some branches below assign a step difference or a line count.
        Dim ZposDifference As Single = 0
        Dim nowLineRange As Short = 0

        If M_main.CFGFileData.Tool.ToolNameSelect Then
            'Tool name mode
            toolIndex = getToolDataIndexFromName(Conditions_DataGrid.Item(Tool_Column.Index, changedRow).Value)
            ' An unknown tool name leaves the row untouched, and the tool-number block below is
            ' skipped as well.
            If toolIndex = -1 Then Exit Sub
            If M_main.CFGFileData.Tool.ToolData(toolIndex).BladeSet Then
                Conditions_DataGrid(Blade_Column.Index, changedRow).Value = getBladeNameFromID(
                    My.Forms.AddCutConditionDialog.setMakeCondBladeID)
                Call Conditions_DataGrid_SetgrdJoken(Blade_Column.Index, changedRow)
            End If
            If M_main.CFGFileData.Tool.ToolData(toolIndex).PressSet Then
                Conditions_DataGrid(Press_Column.Index, changedRow).Value = My.Forms.AddCutConditionDialog.setMakeCondPressParam
                Call Conditions_DataGrid_SetgrdJoken(Press_Column.Index, changedRow)
            End If
            If M_main.CFGFileData.Tool.ToolData(toolIndex).ZPosSet Then

                stepCount = My.Forms.AddCutConditionDialog.setMakeCondRepeatCutParam
                ZPosWorkParam = My.Forms.AddCutConditionDialog.setMakeCondWorkParam
                ZPosMarkoffParam = My.Forms.AddCutConditionDialog.setMakeCondMarkoffParam
                ' The step value is negated here, so the final pass row comes out as
                ' +setMakeCondZposParam after the offset from the work value is applied.
                ZPosStepParam = My.Forms.AddCutConditionDialog.setMakeCondZposParam * -1.0F
                ZPos1timeParam = My.Forms.AddCutConditionDialog.setMakeCond1timeZposParam

                ' Without the time-calc flag, the depth from work to step is split evenly over
                ' stepCount rows. With it, each row advances by the fixed per-pass depth
                ' ZPos1timeParam, and the last row is clamped to the step value.
                If Not My.Forms.AddCutConditionDialog.setMakeCondtimeCalcFlagParam Then
                    If ZPosMarkoffParam = 0 Then
                        ' Example: work 1.0, setMakeCondZposParam 0.2 (so the step is -0.2),
                        ' stepCount 3 gives a difference of 1.2/3 = 0.4. Rows 0, 1 and 2 then get
                        ' -0.6, -0.2 and 0.2, so the last row always lands on -ZPosStepParam.
                        ZposDifference =
                            (ZPosWorkParam - ZPosStepParam) /
                            stepCount
                        ZPosViewParam =
                            ZposDifference * (changedRow + 1) -
                            ZPosWorkParam
                        ZPosViewParam = Math.Round(ZPosViewParam, 1, MidpointRounding.AwayFromZero)
                    Else
                        ' A non-zero markoff value gives row 0 its own depth, markoff minus work.
                        ' The remaining stepCount-1 rows then divide what is left, so row
                        ' stepCount-1 again ends at -ZPosStepParam.
                        If changedRow = 0 Then
                            ZPosViewParam = ZPosMarkoffParam - ZPosWorkParam
                        Else
                            ZposDifference = (ZPosWorkParam - ZPosMarkoffParam - ZPosStepParam) / (stepCount - 1)
                            ZPosViewParam =
                                ZPosMarkoffParam + (ZposDifference * changedRow) - ZPosWorkParam
                            ZPosViewParam = Math.Round(ZPosViewParam, 1, MidpointRounding.AwayFromZero)
                        End If
                    End If
                Else
                    If ZPosMarkoffParam = 0 Then
                        ' The quotient is scaled by 100, rounded by CInt and scaled back, trimming
                        ' float noise to two decimals before Ceiling so a value like 3.0000001
                        ' does not count as 4 rows. Example: work 1.0, step -0.2, per-pass 0.5
                        ' gives 2.4 and then 3 rows. Those rows hold -0.5, 0.0 and then 0.2 on the
                        ' last one.
                        nowLineRange = Math.Ceiling(CInt((ZPosWorkParam - ZPosStepParam) / ZPos1timeParam * 100.0F) / 100.0)
                        ' Only the row at index nowLineRange-1 is clamped to the final depth. Rows
                        ' past it keep following the per-pass formula.
                        If changedRow = nowLineRange - 1 Then
                            ZPosViewParam = ZPosStepParam * -1.0F
                            ZPosViewParam = Math.Round(ZPosViewParam, 1, MidpointRounding.AwayFromZero)
                        Else
                            ZPosViewParam = ZPos1timeParam * (changedRow + 1) - ZPosWorkParam
                            ZPosViewParam = Math.Round(ZPosViewParam, 1, MidpointRounding.AwayFromZero)
                        End If
                    Else
                        If changedRow = 0 Then
                            ZPosViewParam = ZPosMarkoffParam - ZPosWorkParam
                        Else
                            ' The +1 accounts for row 0 being taken by the markoff depth, so the
                            ' per-pass rows start at index 1.
                            nowLineRange =
                                Math.Round(
                                    Math.Ceiling(CInt((ZPosWorkParam - ZPosMarkoffParam - ZPosStepParam) / ZPos1timeParam * 100.0F) / 100.0) + 1)

                            If changedRow = nowLineRange - 1 Then
                                ZPosViewParam = ZPosStepParam * -1.0F
                                ZPosViewParam = Math.Round(ZPosViewParam, 1, MidpointRounding.AwayFromZero)
                            Else
                                ZPosViewParam = ZPosMarkoffParam + (ZPos1timeParam * changedRow) - ZPosWorkParam
                                ZPosViewParam = Math.Round(ZPosViewParam, 1, MidpointRounding.AwayFromZero)
                            End If
                        End If
                    End If
                End If
                ' ZPosViewParam is passed as both source and target. Whatever value it holds after
                ' this call is what the grid shows.
                GetZPosViewParamFromZPosSaveParam(ZPosViewParam, ZPosViewParam, ZPosWorkParam)
                Conditions_DataGrid(ZPos_Column.Index, changedRow).Value = ZPosViewParam
                Call Conditions_DataGrid_SetgrdJoken(ZPos_Column.Index, changedRow)
            End If
            If M_main.CFGFileData.Tool.ToolData(toolIndex).SpeedSet Then
                Conditions_DataGrid(Speed_Column.Index, changedRow).Value = ChangeSpeedUnit_mmToPlotterUnit(My.Forms.AddCutConditionDialog.setMakeCondSpeedParam)
                Call Conditions_DataGrid_SetgrdJoken(Speed_Column.Index, changedRow)
            End If
            If M_main.CFGFileData.Tool.ToolData(toolIndex).CuttingCountSet Then
                ' The cutting count is fixed at 1 for every generated row, whatever the dialog
                ' holds.
                Conditions_DataGrid(CuttingCount_Column.Index, changedRow).Value = 1
                Call Conditions_DataGrid_SetgrdJoken(CuttingCount_Column.Index, changedRow)
            End If
            If M_main.CFGFileData.Tool.ToolData(toolIndex).UpDownCutSet Then
                Conditions_DataGrid(UpDownCut_Column.Index, changedRow).Value = GetCutDirName(My.Forms.AddCutConditionDialog.setMakeCondCutDirID)
                Call Conditions_DataGrid_SetgrdJoken(UpDownCut_Column.Index, changedRow)
            End If
            If M_main.CFGFileData.Tool.ToolData(toolIndex).RpmSet Then
                Conditions_DataGrid(Rpm_Column.Index, changedRow).Value = My.Forms.AddCutConditionDialog.setMakeCondRpmParam
                Call Conditions_DataGrid_SetgrdJoken(Rpm_Column.Index, changedRow)
            End If
            If M_main.CFGFileData.Tool.ToolData(toolIndex).ZSpeedSet Then
                Conditions_DataGrid(ZSpeed_Column.Index, changedRow).Value = My.Forms.AddCutConditionDialog.setMakeCondZSpeedParam
                Call Conditions_DataGrid_SetgrdJoken(ZSpeed_Column.Index, changedRow)
            End If

            ' Mirrors the Z position calculation with the signs reversed. Values count down from
            ' the work value toward the un-negated V-uncut value, which is reached on the last
            ' row.
            If M_main.CFGFileData.Tool.ToolData(toolIndex).VUncutSet Then
                stepCount = My.Forms.AddCutConditionDialog.setMakeCondRepeatCutParam
                ZPosWorkParam = My.Forms.AddCutConditionDialog.setMakeCondWorkParam
                ZPosMarkoffParam = My.Forms.AddCutConditionDialog.setMakeCondMarkoffParam
                ZPosStepParam = My.Forms.AddCutConditionDialog.setMakeCondVUncutParam
                ZPos1timeParam = My.Forms.AddCutConditionDialog.setMakeCond1timeZposParam

                If Not My.Forms.AddCutConditionDialog.setMakeCondtimeCalcFlagParam Then
                    If ZPosMarkoffParam = 0 Then
                        ' Example: work 1.0, V-uncut 0.1, stepCount 3 gives a difference of 0.3.
                        ' Rows 0, 1 and 2 get 0.7, 0.4 and 0.1.
                        ZposDifference =
                            (ZPosWorkParam - ZPosStepParam) /
                            stepCount
                        ZPosViewParam =
                            ZPosWorkParam - (ZposDifference * (changedRow + 1))
                        ZPosViewParam = Math.Round(ZPosViewParam, 1, MidpointRounding.AwayFromZero)
                    Else
                        If changedRow = 0 Then
                            ZPosViewParam = ZPosWorkParam - ZPosMarkoffParam
                        Else
                            ZposDifference = (ZPosWorkParam - ZPosMarkoffParam - ZPosStepParam) / (stepCount - 1)
                            ZPosViewParam =
                                ZPosWorkParam - (ZPosMarkoffParam + (ZposDifference * changedRow))
                            ZPosViewParam = Math.Round(ZPosViewParam, 1, MidpointRounding.AwayFromZero)
                        End If
                    End If
                Else
                    If ZPosMarkoffParam = 0 Then
                        ' Uses the same two-decimal trimming before Ceiling as the Z position line
                        ' count.
                        nowLineRange = Math.Ceiling(CInt((ZPosWorkParam - ZPosStepParam) / ZPos1timeParam * 100.0F) / 100.0)
                        If changedRow = nowLineRange - 1 Then
                            ZPosViewParam = ZPosStepParam
                            ZPosViewParam = Math.Round(ZPosViewParam, 1, MidpointRounding.AwayFromZero)
                        Else
                            ZPosViewParam = ZPosWorkParam - ZPos1timeParam * (changedRow + 1)
                            ZPosViewParam = Math.Round(ZPosViewParam, 1, MidpointRounding.AwayFromZero)
                        End If
                    Else
                        If changedRow = 0 Then
                            ZPosViewParam = ZPosWorkParam - ZPosMarkoffParam
                        Else
                            nowLineRange =
                                Math.Round(
                                    Math.Ceiling(CInt((ZPosWorkParam - ZPosMarkoffParam - ZPosStepParam) / ZPos1timeParam * 100.0F) / 100.0) + 1)
                            If changedRow = nowLineRange - 1 Then
                                ZPosViewParam = ZPosStepParam
                                ZPosViewParam = Math.Round(ZPosViewParam, 1, MidpointRounding.AwayFromZero)
                            Else
                                ZPosViewParam = ZPosWorkParam - (ZPosMarkoffParam + (ZPos1timeParam * changedRow))
                                ZPosViewParam = Math.Round(ZPosViewParam, 1, MidpointRounding.AwayFromZero)
                            End If
                        End If
                    End If
                End If
                Conditions_DataGrid(VUncut_Column.Index, changedRow).Value = ZPosViewParam
                Call Conditions_DataGrid_SetgrdJoken(VUncut_Column.Index, changedRow)
            End If
            If M_main.CFGFileData.Tool.ToolData(toolIndex).VOffsetSet Then
                Conditions_DataGrid(VOffset_Column.Index, changedRow).Value = My.Forms.AddCutConditionDialog.setMakeCondVOffsetParam
                Call Conditions_DataGrid_SetgrdJoken(VOffset_Column.Index, changedRow)
            End If
        End If

        ' Tool number mode uses a simpler scheme: it ignores markoff, step and the time-calc flag.
        If M_main.CFGFileData.Tool.ToolNumberSelect Then
            'Tool number mode
            If M_main.CFGFileData.Tool.BaseToolParam.BladeSet Then
                Conditions_DataGrid(Blade_Column.Index, changedRow).Value = getBladeNameFromID(
                    My.Forms.AddCutConditionDialog.setMakeCondBladeID)
                Call Conditions_DataGrid_SetgrdJoken(Blade_Column.Index, changedRow)
            End If
            If M_main.CFGFileData.Tool.BaseToolParam.PressSet Then
                Conditions_DataGrid(Press_Column.Index, changedRow).Value = My.Forms.AddCutConditionDialog.setMakeCondPressParam
                Call Conditions_DataGrid_SetgrdJoken(Press_Column.Index, changedRow)
            End If
            If M_main.CFGFileData.Tool.BaseToolParam.ZPosSet Then

                stepCount = My.Forms.AddCutConditionDialog.setMakeCondRepeatCutParam
                ZPosWorkParam = My.Forms.AddCutConditionDialog.setMakeCondWorkParam

                ' Splits the work depth evenly so the last row reaches 0. Example: work 1.0,
                ' stepCount 4 gives -0.75, -0.5, -0.25 and 0.0 for rows 0 to 3.
                ZPosViewParam =
                    ZPosWorkParam / stepCount * (changedRow + 1) - ZPosWorkParam
                ZPosViewParam = Math.Round(ZPosViewParam, 1, MidpointRounding.AwayFromZero)
                GetZPosViewParamFromZPosSaveParam(ZPosViewParam, ZPosViewParam, ZPosWorkParam)

                Conditions_DataGrid(ZPos_Column.Index, changedRow).Value = ZPosViewParam
                Call Conditions_DataGrid_SetgrdJoken(ZPos_Column.Index, changedRow)

            End If
            If M_main.CFGFileData.Tool.BaseToolParam.SpeedSet Then
                Conditions_DataGrid(Speed_Column.Index, changedRow).Value = ChangeSpeedUnit_mmToPlotterUnit(My.Forms.AddCutConditionDialog.setMakeCondSpeedParam)
                Call Conditions_DataGrid_SetgrdJoken(Speed_Column.Index, changedRow)
            End If
            If M_main.CFGFileData.Tool.BaseToolParam.CuttingCountSet Then
                Conditions_DataGrid(CuttingCount_Column.Index, changedRow).Value = 1
                Call Conditions_DataGrid_SetgrdJoken(CuttingCount_Column.Index, changedRow)
            End If
            If M_main.CFGFileData.Tool.BaseToolParam.UpDownCutSet Then
                ' The cut-direction ID is used directly as a row index into grdPEN to fetch the
                ' displayed name.
                Conditions_DataGrid(UpDownCut_Column.Index, changedRow).Value = (grdPEN(grdPEN_PENNAME_Column.Index, My.Forms.AddCutConditionDialog.setMakeCondCutDirID).Value)
                Call Conditions_DataGrid_SetgrdJoken(UpDownCut_Column.Index, changedRow)
            End If
            If M_main.CFGFileData.Tool.BaseToolParam.RpmSet Then
                Conditions_DataGrid(Rpm_Column.Index, changedRow).Value = My.Forms.AddCutConditionDialog.setMakeCondRpmParam
                Call Conditions_DataGrid_SetgrdJoken(Rpm_Column.Index, changedRow)
            End If
            If M_main.CFGFileData.Tool.BaseToolParam.ZSpeedSet Then
                Conditions_DataGrid(ZSpeed_Column.Index, changedRow).Value = My.Forms.AddCutConditionDialog.setMakeCondZSpeedParam
                Call Conditions_DataGrid_SetgrdJoken(ZSpeed_Column.Index, changedRow)
            End If
            If M_main.CFGFileData.Tool.BaseToolParam.VUncutSet Then
                ' In this mode the V-uncut value is copied unchanged into every row rather than
                ' stepped.
                Conditions_DataGrid(VUncut_Column.Index, changedRow).Value = My.Forms.AddCutConditionDialog.setMakeCondVUncutParam
                Call Conditions_DataGrid_SetgrdJoken(VUncut_Column.Index, changedRow)
            End If
            If M_main.CFGFileData.Tool.BaseToolParam.VOffsetSet Then
                Conditions_DataGrid(VOffset_Column.Index, changedRow).Value = My.Forms.AddCutConditionDialog.setMakeCondVOffsetParam
                Call Conditions_DataGrid_SetgrdJoken(VOffset_Column.Index, changedRow)
            End If
        End If
    End Sub


    ''' <summary>
    ''' The trailing placeholder row is removed first, and every exit path re-adds it through
    ''' AddConditionDummyLine, so the grid ends with exactly one dummy row either way.
    ''' </summary>
    Private Sub CopyCutCondition_Button_Click(eventSender As Object, eventArgs As EventArgs) Handles CopyCutCondition_Button.Click

        Dim index As Short
        index = Conditions_DataGrid.Rows.Count - 1
        Conditions_DataGrid.Rows.RemoveAt(index)

        If CheckCutConditionBlangk() Then
            My.Forms.CopyCutConditionDialog.firstSetConditionIndex = CutConditionComboBox.SelectedIndex
            Call My.Forms.CopyCutConditionDialog.ShowDialog()

            ' An empty name after the dialog closes is treated as a cancel, so nothing is added.
            If (My.Forms.CopyCutConditionDialog.setCutConditionName = "") Then
                Call AddConditionDummyLine()
                ' Disposing the default instance makes the next access through My.Forms create a
                ' fresh dialog instead of reusing old fields.
                Call My.Forms.CopyCutConditionDialog.Dispose()
                Exit Sub
            End If

            Dim newLine As Short
            ' Using the current row count as the index appends the new name row at the end.
            newLine = grdCutConditionName.Rows.Count
            Call grdCutConditionName.Rows.Insert(newLine)
            Dim newConditionID As Short
            newConditionID = GetNewCutConditionID()

            grdCutConditionName(grdCutConditionName_CutConditionID_Column.Index, newLine).Value = newConditionID
            grdCutConditionName(grdCutConditionName_CutConditionName_Column.Index, newLine).Value = My.Forms.CopyCutConditionDialog.setCutConditionName
            Call SetCombo_CutConditionName()

            Dim copyInd As Short
            copyInd = getCutConditionIDFromName(My.Forms.CopyCutConditionDialog.copyConditionName)

            ' The grid rows are duplicated before the new ID is selected, so CutConditionSet finds
            ' the copied data when it loads the condition.
            Call CutConditionCopy(copyInd, newConditionID)
            CutConditionComboBox_ChangeFlag = False

            lCondNo = newConditionID

            CutConditionComboBox.SelectedIndex = getCutConditionComboBoxIDFromCutConditionID(lCondNo)
            Call CutConditionSet()

            Call AddConditionDummyLine()

            Call My.Forms.CopyCutConditionDialog.Dispose()
        Else
            Call AddConditionDummyLine()
        End If

    End Sub
    ''' <summary>
    ''' Duplicates all grdCondSet and grdJoken rows belonging to sourceID under copyID, first
    ''' replacing any rows copyID already has. The copies are inserted just before each grid's last
    ''' row.
    ''' </summary>
    Private Sub CutConditionCopy(sourceID As Short, copyID As Short)

        Dim line As Short
        Dim position As Short
        Dim targetLine As Short
        Dim sourceLine As Short


        ' Any existing grdCondSet row for copyID is removed first; the loop stops after the first
        ' match. Reading through CurrentCell also moves the grid's selection as it scans.
        For line = 0 To grdCondSet.Rows.Count - 1
            grdCondSet.CurrentCell =
                grdCondSet(grdCondSet_CONDNO_Column.Index, line)
            If grdCondSet.CurrentCell.Value = copyID Then
                Call grdCondSet.Rows.RemoveAt(line)
                Exit For
            End If
        Next

        ' The copy is inserted before the final row, and the source row is looked up only after
        ' that insertion so its index reflects the shifted grid.
        targetLine = grdCondSet.Rows.Count - 1
        Call grdCondSet.Rows.Insert(targetLine)
        sourceLine = PlotModule.FindCondSetID(sourceID)
        For position = 0 To grdCondSet.Columns.Count - 1
            grdCondSet.Item(position, targetLine).Value = grdCondSet.Item(position, sourceLine).Value
        Next position
        grdCondSet(grdCondSet_CONDNO_Column.Index, targetLine).Value = copyID

        Dim beginList As List(Of Short) = New List(Of Short)
        beginList.Clear()

        ' The For bound is evaluated only once, so the explicit Count-1 check stops the scan once
        ' removals have shortened the grid, and it never visits the last row.
        For line = 0 To grdJoken.Rows.Count - 1
            If line >= grdJoken.Rows.Count - 1 Then Exit For
            grdJoken.CurrentCell =
                grdJoken(grdJoken_CONDNO_Column.Index, line)
            If grdJoken.CurrentCell.Value = copyID Then
                Call grdJoken.Rows.RemoveAt(line)
                ' Stepping back one row rechecks the row that moved into this index after the
                ' removal.
                line -= 1
            End If
            If grdJoken.CurrentCell.Value = sourceID Then
                beginList.Add(line)
            End If
        Next

        ' The recorded source indices stay valid because every insertion lands at Count-1, after
        ' all of them.
        For line = 0 To beginList.Count - 1
            targetLine = grdJoken.Rows.Count - 1
            Call grdJoken.Rows.Insert(targetLine)
            sourceLine = beginList(line)
            For position = 0 To grdJoken.Columns.Count - 1
                grdJoken.Item(position, targetLine).Value = grdJoken.Item(position, sourceLine).Value
            Next position
            grdJoken(grdJoken_CONDNO_Column.Index, targetLine).Value = copyID
        Next
    End Sub

    ''' <summary>
    ''' Acts only on a single selected cell in column 3, the cutter column. There a cutter chosen in
    ''' SelectCutter is written to both the cell and PlotModule.TempCondition CutNo.
    ''' </summary>
    Private Sub EditGrid_DoubleClick(eventSender As Object, eventArgs As EventArgs) Handles EditGrid.DoubleClick

        If EditGrid.SelectedCells.Count > 1 Then
            Exit Sub
        End If

        If EditGrid.CurrentCell.ColumnIndex = 3 Then
            If EditGrid.CurrentCell.Value <> "" Then
                EobjSetProp.TempCutterID = PlotModule.TempCondition(EditGrid.CurrentCell.RowIndex).CutNo
                EobjSetProp.TempCutterName = EditGrid.CurrentCell.Value
            Else
                EobjSetProp.TempCutterName = ""
            End If

            Err.Clear()
            ' The minimum-diameter boxes are disabled only while the modal dialog is open.
            MinDiameter_Text.Enabled = False
            MinDiameterPress_Text.Enabled = False
            MinDiameterSpeed_Text.Enabled = False
            Call My.Forms.SelectCutter.ShowDialog()
            Call My.Forms.SelectCutter.Dispose()
            MinDiameter_Text.Enabled = True
            MinDiameterPress_Text.Enabled = True
            MinDiameterSpeed_Text.Enabled = True

            FgrdDblClick = True
            ' An Err number of 1 after the dialog leaves both the cell and CutNo unchanged.
            If Err().Number = 1 Then
                Err.Clear()
                EditGrid.Focus()
                Exit Sub
            End If
            ' A changed cutter disables CopyCutCondition_Button, as every other edit path in this
            ' grid also does.
            If EditGrid.CurrentCell.Value <> debug_m.EobjSetProp.TempCutterName Then
                CopyCutCondition_Button.Enabled = False
            End If

            PlotModule.TempCondition(EditGrid.CurrentCell.RowIndex).CutNo = debug_m.EobjSetProp.TempCutterID
            EditGrid.CurrentCell.Value = debug_m.EobjSetProp.TempCutterName

            EditGrid.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Builds cell text by hand from key codes rather than through the grid's own editor. Only
    ''' Back, Delete, digits, the decimal point and minus get past the filter.
    ''' </summary>
    Private Sub EditGrid_KeyDown(eventSender As Object, eventArgs As KeyEventArgs) Handles EditGrid.KeyDown

        Dim bEdit As Short
        Dim i, j As Short
        Dim moveline As String
        ' Outside milling mode, columns 6 to 8 ignore all key input.
        If Not M_main.CFGFileData.Config.Milling Then
            Select Case EditGrid.CurrentCell.ColumnIndex
                Case 6, 7, 8
                    Exit Sub
            End Select
        End If

        ' And binds tighter than Or, so the ranges 48 to 57 (top-row digits) and 96 to 105 (keypad
        ' digits) are each tested as a unit.
        If Not (eventArgs.KeyCode = System.Windows.Forms.Keys.Back Or eventArgs.KeyCode = System.Windows.Forms.Keys.Delete _
            Or eventArgs.KeyCode > 47 And eventArgs.KeyCode < 58 Or eventArgs.KeyCode > 95 And eventArgs.KeyCode < 106 _
            Or eventArgs.KeyCode = System.Windows.Forms.Keys.Decimal _
            Or eventArgs.KeyCode = System.Windows.Forms.Keys.OemPeriod Or eventArgs.KeyCode = System.Windows.Forms.Keys.Subtract _
            Or eventArgs.KeyCode = System.Windows.Forms.Keys.OemMinus) Then
            Exit Sub
        End If

        ' Column 3 only responds to Delete, which clears both the name and its CutNo. Typed
        ' characters are ignored there.
        If EditGrid.CurrentCell.ColumnIndex = 3 Then
            If (eventArgs.KeyCode = System.Windows.Forms.Keys.Delete) Then
                EditGrid.CurrentCell.Value = ""
                PlotModule.TempCondition(EditGrid.CurrentCell.RowIndex).CutNo = 0
            End If
        Else
            If eventArgs.KeyCode = System.Windows.Forms.Keys.Delete Then
                ' A whole-row selection is detected by columns 0 and 8 being selected together
                ' with exactly 9 selected cells.
                If (EditGrid.SelectedCells.Contains(EditGrid.Item(0, EditGrid.CurrentCell.RowIndex)) _
                        And EditGrid.SelectedCells.Contains(EditGrid.Item(8, EditGrid.CurrentCell.RowIndex))) _
                        And EditGrid.SelectedCells.Count = 9 Then
                    DispProcess = True
                    bEdit = EditGrid.CurrentCell.RowIndex
                    ' Deleting a row shifts rows bEdit+1 to 99 up by one, moving the CutNo of
                    ' column 3 along with the text, and then blanks row 99. The grid therefore
                    ' always keeps 100 rows.
                    For i = bEdit To 98
                        For j = 0 To 8
                            moveline = EditGrid.Item(j, i + 1).Value
                            EditGrid.Item(j, i).Value = moveline
                            If j = 3 Then
                                PlotModule.TempCondition(i).CutNo = PlotModule.TempCondition(i + 1).CutNo
                            End If
                        Next
                    Next i
                    For j = 0 To 8
                        EditGrid.Item(j, 99).Value = ""
                    Next
                    PlotModule.TempCondition(99).CutNo = 0
                    ' DispProcess stays True while CurrentCell is moved, and is cleared right
                    ' after.
                    DispProcess = True
                    EditGrid.CurrentCell = EditGrid.Item(0, bEdit)
                    DispProcess = False
                    MaxJokenRows = MaxJokenRows - 1
                    CopyCutCondition_Button.Enabled = False
                    Exit Sub
                ElseIf EditGrid.SelectedCells.Count = 1 Then
                    EditGrid.CurrentCell.Value = ""
                    CopyCutCondition_Button.Enabled = False
                    Exit Sub
                End If
            End If
            If EditGrid.SelectedCells.Count = 1 Then
                ' The first key typed after FirstKeyIn is reset replaces the cell's contents, and
                ' later keys append.
                If Not FirstKeyIn Then
                    FirstKeyIn = True
                    EditGrid.CurrentCell.Value = ""
                End If
                If eventArgs.KeyCode = System.Windows.Forms.Keys.Back Then
                    If EditGrid.CurrentCell.Value = "" Then
                        Exit Sub
                    Else
                        EditGrid.CurrentCell.Value = Strings.Left(EditGrid.CurrentCell.Value,
                                                                  Len(EditGrid.CurrentCell.Value) - 1)
                    End If
                    CopyCutCondition_Button.Enabled = False
                    Exit Sub
                Else
                    Dim tempKey As System.Windows.Forms.Keys = eventArgs.KeyCode

                    ' Subtracting 48 maps keypad codes onto top-row digit codes. Example: NumPad7
                    ' is 103, which becomes 55, and Chr(55) is "7".
                    If eventArgs.KeyCode > 95 And eventArgs.KeyCode < 106 Then
                        'Numeric keypad digits
                        tempKey = eventArgs.KeyCode - 48

                    End If
                    If tempKey > 47 And tempKey < 58 Then

                        EditGrid.CurrentCell.Value = EditGrid.CurrentCell.Value & Chr(tempKey)
                        CopyCutCondition_Button.Enabled = False
                        Exit Sub
                    ElseIf (tempKey = System.Windows.Forms.Keys.OemPeriod) Or (tempKey = System.Windows.Forms.Keys.Decimal) Then
                        EditGrid.CurrentCell.Value = EditGrid.CurrentCell.Value & "."
                        CopyCutCondition_Button.Enabled = False
                    End If
                    If (tempKey = System.Windows.Forms.Keys.Subtract) Or (tempKey = System.Windows.Forms.Keys.OemMinus) Then
                        ' Minus replaces the whole cell with "-" so a negative number can be typed
                        ' from the start.
                        EditGrid.CurrentCell.Value = "-"
                        CopyCutCondition_Button.Enabled = False
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' In milling mode, leaving the grid rounds every non-empty column 7 value to a multiple of
    ''' 1000. Math.Round's default rounding sends halves to the even value: 12600 becomes 13000, and
    ''' 12500 becomes 12000.
    ''' </summary>
    Private Sub EditGrid_Leave(eventSender As Object, eventArgs As EventArgs) Handles EditGrid.Leave
        Col4FocusFlag = False


        Dim i As Object
        If M_main.CFGFileData.Config.Milling Then
            For i = 0 To 99
                If Not EditGrid.Item(7, CInt(i)).Value.Equals(String.Empty) Then
                    EditGrid.Item(7, CInt(i)).Value =
                        CStr(Math.Round(Val(EditGrid.Item(7, CInt(i)).Value) / 1000) * 1000)
                End If
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Marks a drag once the left button moves over the grid, so the mouse-up handler can apply the
    ''' final selection.
    ''' </summary>
    Private Sub EditGrid_MouseMove(sender As Object, e As MouseEventArgs) Handles EditGrid.MouseMove
        If Not bDragged And e.Button = MouseButtons.Left Then

            bDragged = True
        End If

    End Sub

    ''' <summary>
    ''' The selection handler runs once per drag, on release, rather than on every move.
    ''' FgrdDblClick is reset on every release.
    ''' </summary>
    Private Sub EditGrid_MouseUp(sender As Object, e As MouseEventArgs) Handles EditGrid.MouseUp
        If bDragged Then
            bDragged = False
            EditGrid_SelChange(EditGrid, New System.EventArgs())

        End If
        FgrdDblClick = False

    End Sub

End Class

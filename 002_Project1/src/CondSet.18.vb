' Handles editing on the condition-output settings form. Typed numeric cells of
' Conditions_DataGrid are parsed, rounded and clamped to the limits of the row's tool, then copied
' into the matching grdJoken row. Combo cells (unit, blade, cut direction) store their own values
' from their SelectedIndexChanged handlers. Conditions_DataGrid_grdJokenIndexList maps each grid
' row to its grdJoken row; it grows when a unit is chosen in the trailing blank row, which also
' inserts a grdJoken row tagged with lCondNo. The BaseStation_Combo and BaseTool_Combo handlers
' push a unit or tool to every consecutive grdJoken row of lCondNo and to grid rows counted from
' zero, and they set the milling and V-cut tab flags.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class CondSet
    Inherits System.Windows.Forms.Form

#Region "条件出力設定画面"

#Region "切削条件関連－条件一覧表示"

    ''' <summary>
    ''' Commits a typed value in this order: parse it, convert a Z position to its stored form, and
    ''' let Conditions_DataGrid_CheckSetParam round, clamp and write the cell. The editor is then
    ''' abandoned so the written value stays, and the value is copied to grdJoken only when the
    ''' check passed.
    ''' </summary>
    Private Sub Conditions_DataGrid_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles Conditions_DataGrid.CellValidating

        Dim datagridview_ As DataGridView = sender

        If e.RowIndex = datagridview_.NewRowIndex Then 'AddNewRowは無視

            Exit Sub

        End If

        ' Only edits typed into the cell are handled here. Combo columns are skipped below because
        ' their SelectedIndexChanged handlers store their values.
        ' Mono never sets IsCurrentCellDirty, so an edit whose text differs from the cell counts too.
        If datagridview_.IsCurrentCellDirty OrElse (datagridview_.IsCurrentCellInEditMode AndAlso CStr(e.FormattedValue) <> CStr(datagridview_.CurrentCell.Value)) Then

            Dim sRow As Short = datagridview_.CurrentCell.OwningRow.Index
            Dim sColumn As Short = datagridview_.CurrentCell.OwningColumn.Index

            If sColumn = Unit_Column.Index Then
                Exit Sub
            End If

            If sColumn = Tool_Column.Index Then
                Exit Sub
            End If

            If sColumn = Blade_Column.Index Then
                Exit Sub
            End If

            If sColumn = UpDownCut_Column.Index Then
                Exit Sub
            End If

            Dim bCheck As Boolean
            Dim fValue As Single

            ' An empty entry is discarded and the old cell value kept, so nothing reaches
            ' grdJoken.
            If e.FormattedValue.ToString = "" Then 'はいりません
                datagridview_.CancelEdit()
                Exit Sub
            End If

            If Not IsNumeric(e.FormattedValue) Then
                MsgBox(My.Resources.str1066, MsgBoxStyle.OkOnly)
                datagridview_.CancelEdit()
                Exit Sub
            End If

            ' StrConv with 8 (narrow) turns full-width digits into single-byte ones, so
            ' Single.TryParse accepts input typed with a Japanese IME when AppLang is JP. In other
            ' languages the text is parsed unchanged.
            If Not Single.TryParse(If(AppLang = "JP", StrConv(e.FormattedValue, 8), e.FormattedValue.ToString), fValue) Then
                MsgBox(My.Resources.str1066, MsgBoxStyle.OkOnly)
                datagridview_.CancelEdit()
                Exit Sub
            End If

            ' A Z position is limited in its stored form, so the typed view value is converted
            ' first. The conversion uses the work thickness from the grdCondSet row of the current
            ' condition lCondNo.
            If sColumn = ZPos_Column.Index Then

                Dim sJokenId As Short
                Dim mWorkThickness As Single

                sJokenId = FindCondSetID(lCondNo)
                mWorkThickness = grdCondSet(grdCondSet_mWorkTHICKNESS_Column.Index, sJokenId).Value

                GetZPosSaveParamFromZPosViewParam(fValue, fValue, mWorkThickness)

            End If

            ' The check writes the clamped, rounded value straight into the cell. It returns False
            ' only for combo columns or an unknown tool name.
            bCheck = Conditions_DataGrid_CheckSetParam(sColumn, sRow, fValue)

            ' Cancelling the edit drops the editor's typed text, so the cell shows the value the
            ' check wrote.
            datagridview_.CancelEdit()
            ' Mono writes the typed value back after this event unless it is cancelled.
            If CStr(datagridview_.CurrentCell.Value) <> CStr(e.FormattedValue) Then e.Cancel = True

            If Not bCheck Then
                Exit Sub
            End If

            ' This must run after the cell holds its final value, because SetgrdJoken reads the
            ' cell and not fValue.
            Conditions_DataGrid_SetgrdJoken(sColumn, sRow)

        End If

    End Sub

    ''' <summary>
    ''' Rounds setParam down to the tool's precision, clamps it to that column's limits for the
    ''' row's tool and writes the result as text into the cell. Returns True whenever a value was
    ''' written.
    ''' </summary>
    Private Function Conditions_DataGrid_CheckSetParam(ByVal sColumn As Short, _
                                                       ByVal sRow As Short, _
                                                       ByVal setParam As Single) As Boolean

        Dim bRet As Boolean = False


        ' Combo columns have no numeric limits, and the function returns False for them.
        If sColumn = Unit_Column.Index Then
            Exit Function
        End If

        If sColumn = Tool_Column.Index Then
            Exit Function
        End If

        If sColumn = Blade_Column.Index Then
            Exit Function
        End If

        If sColumn = UpDownCut_Column.Index Then
            Exit Function
        End If

        Dim fMAX As Single
        Dim fMin As Single
        Dim sDecimalPoint As Short
        Dim sToolIndex As Short
        Dim ToolData As StrTool

        ' With tool names enabled, a non-numeric tool cell is looked up by name, and an unknown
        ' name returns False with the cell left untouched. With tool numbers enabled, a numeric
        ' tool cell uses the shared BaseToolParam limits.
        If CFGFileData.Tool.ToolNameSelect Then
            If Not IsNumeric(Conditions_DataGrid.Item(Tool_Column.Index, sRow).Value) Then
                sToolIndex = getToolDataIndexFromName(Conditions_DataGrid.Item(Tool_Column.Index, sRow).Value)
                If sToolIndex = -1 Then
                    Exit Function
                End If
                ToolData = CFGFileData.Tool.ToolData(sToolIndex)
            End If

        End If

        If CFGFileData.Tool.ToolNumberSelect Then
            If IsNumeric(Conditions_DataGrid.Item(Tool_Column.Index, sRow).Value) Then
                ToolData = CFGFileData.Tool.BaseToolParam
            End If
        End If

        ' Each editable column reads its own max, min and scale. Speed limits are kept in mm units
        ' and converted to plotter units because the cell shows plotter units, which SetgrdJoken
        ' converts back to mm.
        If sColumn = Press_Column.Index Then
            fMAX = ToolData.PressParam.MaxParam
            fMin = ToolData.PressParam.MinParam
            sDecimalPoint = ToolData.PressParam.DecimalPoint
        ElseIf sColumn = ZPos_Column.Index Then
            fMAX = ToolData.ZPosParam.MinParam
            fMin = ToolData.ZPosParam.MaxParam
            sDecimalPoint = ToolData.ZPosParam.DecimalPoint
        ElseIf sColumn = Speed_Column.Index Then
            fMAX = ChangeSpeedUnit_mmToPlotterUnit(ToolData.SpeedParam.MaxParam)
            fMin = ChangeSpeedUnit_mmToPlotterUnit(ToolData.SpeedParam.MinParam)
            sDecimalPoint = ToolData.SpeedParam.DecimalPoint
        ElseIf sColumn = CuttingCount_Column.Index Then
            fMAX = ToolData.CuttingCountParam.MaxParam
            fMin = ToolData.CuttingCountParam.MinParam
            sDecimalPoint = ToolData.CuttingCountParam.DecimalPoint
        ElseIf sColumn = Rpm_Column.Index Then
            fMAX = ToolData.RpmParam.MaxParam
            fMin = ToolData.RpmParam.MinParam
            sDecimalPoint = ToolData.RpmParam.DecimalPoint
        ElseIf sColumn = ZSpeed_Column.Index Then
            fMAX = ToolData.ZSpeedParam.MaxParam
            fMin = ToolData.ZSpeedParam.MinParam
            sDecimalPoint = ToolData.ZSpeedParam.DecimalPoint
        ElseIf sColumn = VUncut_Column.Index Then
            fMAX = ToolData.VUncutParam.MaxParam
            fMin = ToolData.VUncutParam.MinParam
            sDecimalPoint = ToolData.VUncutParam.DecimalPoint
        ElseIf sColumn = VOffset_Column.Index Then
            fMAX = ToolData.VOffsetParam.MaxParam
            fMin = ToolData.VOffsetParam.MinParam
            sDecimalPoint = ToolData.VOffsetParam.DecimalPoint

        Else
            '上記以外対応なし
        End If

        ' DecimalPoint acts as a scale factor. With 10, 12.37 becomes 123.7, floors to 123 and
        ' ends as 12.3. Math.Floor rounds toward negative infinity, so -1.25 goes to -12.5, then
        ' -13, then -1.3.
        setParam *= sDecimalPoint
        setParam = Math.Floor(setParam)
        setParam /= sDecimalPoint

        ' A value at or beyond a limit is replaced by that limit. The upper test runs first, so it
        ' wins when both tests would match.
        If setParam >= fMAX Then
            Conditions_DataGrid.Item(sColumn, sRow).Value = fMAX.ToString
            bRet = True
        ElseIf setParam <= fMin Then
            Conditions_DataGrid.Item(sColumn, sRow).Value = fMin.ToString
            bRet = True
        Else
            Conditions_DataGrid.Item(sColumn, sRow).Value = setParam.ToString
            bRet = True
        End If


        ' For a Z position the clamped value is in stored form, so it is converted back with the
        ' same work thickness before the cell shows it.
        If sColumn = ZPos_Column.Index Then

            Dim sJokenId As Short
            Dim mWorkThickness As Single
            Dim strZPosSave As Single

            sJokenId = FindCondSetID(lCondNo)
            mWorkThickness = grdCondSet(grdCondSet_mWorkTHICKNESS_Column.Index, sJokenId).Value
            strZPosSave = Val(Conditions_DataGrid.Item(sColumn, sRow).Value)

            GetZPosViewParamFromZPosSaveParam(strZPosSave, strZPosSave, mWorkThickness)

            Conditions_DataGrid.Item(sColumn, sRow).Value = strZPosSave.ToString

        End If

        Return bRet

    End Function

    ''' <summary>
    ''' Copies one grid cell into the grdJoken row that the grid row maps to. Names become IDs, a
    ''' shown Z position becomes its stored form, and a plotter-unit speed becomes mm. Returns False
    ''' for a column without a grdJoken counterpart.
    ''' </summary>
    Private Function Conditions_DataGrid_SetgrdJoken(ByVal sColumn As Short, ByVal sRow As Short) As Boolean

        Dim bRet As Boolean

        bRet = True

        If Conditions_DataGrid.Rows.Count < sRow Then
            bRet = False
            Exit Function
        End If

        If Conditions_DataGrid_grdJokenIndexList.Count < sRow Then
            bRet = False
            Exit Function
        End If

        If Conditions_DataGrid.Columns.Count < sColumn Then
            bRet = False
            Exit Function
        End If

        Dim jokenListId As Short 'ジョーゲンのＩＤ
        ' The map is indexed by grid row, so grid row n writes to grdJoken row
        ' Conditions_DataGrid_grdJokenIndexList(n).
        jokenListId = Conditions_DataGrid_grdJokenIndexList(sRow)


        If sColumn = Unit_Column.Index Then
            grdJoken(grdJoken_UNIT_Column.Index, jokenListId).Value = getUnitIDFromName(Conditions_DataGrid.Item(sColumn, sRow).Value)
        ElseIf sColumn = Tool_Column.Index Then
            grdJoken(grdJoken_TOOLNO_Column.Index, jokenListId).Value = getToolIDFromName(Conditions_DataGrid.Item(sColumn, sRow).Value)
        ElseIf sColumn = Blade_Column.Index Then
            grdJoken(grdJoken_CUTTERNO_Column.Index, jokenListId).Value = getBladeIDFromName(Conditions_DataGrid.Item(sColumn, sRow).Value)
        ElseIf sColumn = Press_Column.Index Then
            grdJoken(grdJoken_CUTPRESS_Column.Index, jokenListId).Value = Conditions_DataGrid.Item(sColumn, sRow).Value
        ElseIf sColumn = ZPos_Column.Index Then

            Dim sJokenId As Short
            Dim mWorkThickness As Single
            Dim strCUTDOWN As Single

            sJokenId = FindCondSetID(lCondNo)
            mWorkThickness = grdCondSet(grdCondSet_mWorkTHICKNESS_Column.Index, sJokenId).Value
            ' The cell text is parsed with Val and converted with the current condition set's work
            ' thickness, and the stored form lands in strCUTDOWN.
            GetZPosSaveParamFromZPosViewParam(strCUTDOWN, Val(Conditions_DataGrid.Item(sColumn, sRow).Value), mWorkThickness)


            grdJoken(grdJoken_CUTDOWN_Column.Index, jokenListId).Value = strCUTDOWN
        ElseIf sColumn = Speed_Column.Index Then
            grdJoken(grdJoken_CUTSPEED_Column.Index, jokenListId).Value = ChangeSpeedUnit_PlotterUnitTomm(Conditions_DataGrid.Item(sColumn, sRow).Value)
        ElseIf sColumn = CuttingCount_Column.Index Then
            grdJoken(grdJoken_CUTCOUNT_Column.Index, jokenListId).Value = Conditions_DataGrid.Item(sColumn, sRow).Value
        ElseIf sColumn = UpDownCut_Column.Index Then
            grdJoken(grdJoken_CUTDIR_Column.Index, jokenListId).Value = GetCutDirID(Conditions_DataGrid.Item(sColumn, sRow).Value)
        ElseIf sColumn = Rpm_Column.Index Then
            grdJoken(grdJoken_RPM_Column.Index, jokenListId).Value = Conditions_DataGrid.Item(sColumn, sRow).Value
        ElseIf sColumn = ZSpeed_Column.Index Then
            grdJoken(grdJoken_ZSPEED_Column.Index, jokenListId).Value = Conditions_DataGrid.Item(sColumn, sRow).Value
        ElseIf sColumn = VUncut_Column.Index Then
            grdJoken(grdJoken_VUNCUT_Column.Index, jokenListId).Value = Conditions_DataGrid.Item(sColumn, sRow).Value
        ElseIf sColumn = VOffset_Column.Index Then
            grdJoken(grdJoken_VOFFSET_Column.Index, jokenListId).Value = Conditions_DataGrid.Item(sColumn, sRow).Value
        Else
            '上記以外対応なし
            bRet = False
        End If

        Return bRet

    End Function

    ''' <summary>
    ''' Each of the three combo columns has its own flag. The first entry into a column sends no key
    ''' and only sets the flag. Every later entry sends F4, which opens the list of the editing
    ''' combo box.
    ''' </summary>
    Private Sub Conditions_DataGrid_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Conditions_DataGrid.CellEnter

        Dim datagridview_ As DataGridView = sender

        If datagridview_.Columns(e.ColumnIndex).Index = Unit_Column.Index Then

            '選択済みであれば、再度ドロップダウンリストを開く
            If Conditions_DataGrid_UnitComboBox_OpenFlag Then
                SendKeys.Send("{F4}")
            Else
                'Enter時にデフォルトで開いてしまうため、抑制
                Conditions_DataGrid_UnitComboBox_OpenFlag = True
            End If

        End If

        If datagridview_.Columns(e.ColumnIndex).Index = Blade_Column.Index Then

            '選択済みであれば、再度ドロップダウンリストを開く
            If Conditions_DataGrid_BladeComboBox_OpenFlag Then
                SendKeys.Send("{F4}")
            Else
                'Enter時にデフォルトで開いてしまうため、抑制
                Conditions_DataGrid_BladeComboBox_OpenFlag = True
            End If

        End If

        If datagridview_.Columns(e.ColumnIndex).Index = UpDownCut_Column.Index Then

            '選択済みであれば、再度ドロップダウンリストを開く
            If Conditions_DataGrid_UpDownCutComboBox_OpenFlag Then
                SendKeys.Send("{F4}")
            Else
                'Enter時にデフォルトで開いてしまうため、抑制
                Conditions_DataGrid_UpDownCutComboBox_OpenFlag = True
            End If

        End If

    End Sub

    ''' <summary>
    ''' Stores a unit choice. In the last grid row, a choice turns that row into a real condition
    ''' step: a grdJoken row tagged with lCondNo is inserted, its index is appended to the map, and
    ''' a fresh blank row is added with only its unit cell enabled.
    ''' </summary>
    Private Sub Conditions_DataGrid_UnitComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim unitcomboeditingcontrol_ As DataGridViewComboBoxEditingControl = sender

        Dim sRow As Short
        Dim jokenId As Short

        sRow = Conditions_DataGrid.CurrentCell.RowIndex

        ' The last row is the trailing blank row, and a cleared selection there adds nothing.
        If sRow = Conditions_DataGrid.Rows.Count - 1 Then
            If unitcomboeditingcontrol_.SelectedIndex = -1 Then
                Exit Sub
            End If

            If Conditions_DataGrid_grdJokenIndexList.Count = 0 Then
                jokenId = grdJoken.Rows.Count - 1
            Else
                ' The new step goes right after the previous row's grdJoken row. With the map [5,
                ' 6, 7] and a choice in row 3, the row is inserted at 8, the map becomes [5, 6, 7,
                ' 8] and the output number is 4. With an empty map it is inserted before the last
                ' grdJoken row.
                jokenId = Conditions_DataGrid_grdJokenIndexList(sRow - 1)
                jokenId = jokenId + 1
            End If


            grdJoken.Rows.Insert(jokenId, New Object() {""})

            Conditions_DataGrid_grdJokenIndexList.Add(jokenId)

            grdJoken(grdJoken_CONDNO_Column.Index, jokenId).Value = lCondNo

            'データモードの時、表示番号としてとっておく
            Conditions_DataGrid.Item(OutputNum_Column.Index, sRow).Value = Conditions_DataGrid_grdJokenIndexList.Count

            Conditions_DataGrid.Rows.Add()

            Conditions_DataGrid_SetEnable(Unit_Column.Index, sRow + 1, True)
            Conditions_DataGrid_SetEnable(Tool_Column.Index, sRow + 1, False)
            Conditions_DataGrid_SetEnable(Blade_Column.Index, sRow + 1, False)
            Conditions_DataGrid_SetEnable(Press_Column.Index, sRow + 1, False)
            Conditions_DataGrid_SetEnable(ZPos_Column.Index, sRow + 1, False)
            Conditions_DataGrid_SetEnable(Speed_Column.Index, sRow + 1, False)
            Conditions_DataGrid_SetEnable(CuttingCount_Column.Index, sRow + 1, False)
            Conditions_DataGrid_SetEnable(UpDownCut_Column.Index, sRow + 1, False)
            Conditions_DataGrid_SetEnable(Rpm_Column.Index, sRow + 1, False)
            Conditions_DataGrid_SetEnable(ZSpeed_Column.Index, sRow + 1, False)
            Conditions_DataGrid_SetEnable(VUncut_Column.Index, sRow + 1, False)
            Conditions_DataGrid_SetEnable(VOffset_Column.Index, sRow + 1, False)

        Else
            jokenId = Conditions_DataGrid_grdJokenIndexList(sRow)
        End If


        ' The cell shows the resource string for the chosen unit, and grdJoken receives the ID
        ' looked up from that shown name.
        If unitcomboeditingcontrol_.SelectedIndex = -1 Then
            Conditions_DataGrid.Item(Unit_Column.Index, sRow).Value = ""
        Else
            Conditions_DataGrid.Item(Unit_Column.Index, sRow).Value = GetStrResID(CFGFileData.Tool.UnitData(unitcomboeditingcontrol_.SelectedIndex).Name)
        End If

        grdJoken(grdJoken_UNIT_Column.Index, jokenId).Value = getUnitIDFromName(Conditions_DataGrid.Item(Unit_Column.Index, sRow).Value)


        ' Clearing the unit locks the rest of the row. Choosing one unlocks only the tool cell,
        ' and ToolComboBox_ReSet then clears a tool the new unit does not offer.
        If Conditions_DataGrid.Item(Unit_Column.Index, sRow).Value = "" Then
            Conditions_DataGrid_SetEnable(Tool_Column.Index, sRow, False)
            Conditions_DataGrid_SetEnable(Blade_Column.Index, sRow, False)
            Conditions_DataGrid_SetEnable(Press_Column.Index, sRow, False)
            Conditions_DataGrid_SetEnable(ZPos_Column.Index, sRow, False)
            Conditions_DataGrid_SetEnable(Speed_Column.Index, sRow, False)
            Conditions_DataGrid_SetEnable(CuttingCount_Column.Index, sRow, False)
            Conditions_DataGrid_SetEnable(UpDownCut_Column.Index, sRow, False)
            Conditions_DataGrid_SetEnable(Rpm_Column.Index, sRow, False)
            Conditions_DataGrid_SetEnable(ZSpeed_Column.Index, sRow, False)
            Conditions_DataGrid_SetEnable(VUncut_Column.Index, sRow, False)
            Conditions_DataGrid_SetEnable(VOffset_Column.Index, sRow, False)
        Else
            Conditions_DataGrid_SetEnable(Tool_Column.Index, sRow, True)
            Conditions_DataGrid_SetEnable(Blade_Column.Index, sRow, False)
            Conditions_DataGrid_SetEnable(Press_Column.Index, sRow, False)
            Conditions_DataGrid_SetEnable(ZPos_Column.Index, sRow, False)
            Conditions_DataGrid_SetEnable(Speed_Column.Index, sRow, False)
            Conditions_DataGrid_SetEnable(CuttingCount_Column.Index, sRow, False)
            Conditions_DataGrid_SetEnable(UpDownCut_Column.Index, sRow, False)
            Conditions_DataGrid_SetEnable(Rpm_Column.Index, sRow, False)
            Conditions_DataGrid_SetEnable(ZSpeed_Column.Index, sRow, False)
            Conditions_DataGrid_SetEnable(VUncut_Column.Index, sRow, False)
            Conditions_DataGrid_SetEnable(VOffset_Column.Index, sRow, False)

            Conditions_DataGrid_ToolComboBox_ReSet(sRow)
        End If

    End Sub

    ''' <summary>
    ''' The first event after BaseStation_Combo_ChangeFlag is cleared only re-arms the flag. With
    ''' only the trailing blank row there are no steps yet, so only the tool list and tab flags
    ''' follow the unit. Otherwise the unit goes to every step of lCondNo.
    ''' </summary>
    Private Sub BaseStation_Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BaseStation_Combo.SelectedIndexChanged

        'BaseStation_Combo.Textプロパティが変わった場合のみ呼び出したいサブルーチン
        'BaseStation_Combo.SelectedIndexChangedイベント内で、.Textを変更すると再度、呼ばれてしまう。

        If BaseStation_Combo_ChangeFlag = False Then
            BaseStation_Combo_ChangeFlag = True
            Exit Sub
        End If

        If BaseStation_Combo.Text = "" Then
            Exit Sub
        End If

        If Conditions_DataGrid.Rows.Count = 1 Then


            '----------------------
            '1行目

            setBaseTool_Combo(getUnitIDFromName(BaseStation_Combo.Text))

            If BaseTool_Combo.Items.Count <> 0 Then
                setComboEnabled(BaseTool_Combo, True)
            Else
                setComboEnabled(BaseTool_Combo, False)
            End If

            If IsMillingToolName(BaseTool_Combo.Text) Then
                Milling_TabEnable = True
            Else
                Milling_TabEnable = False
            End If

            If IsVCutToolName(BaseTool_Combo.Text) Then
                VCut_TabEnable = True
            Else
                VCut_TabEnable = False
            End If

            Tab_CutSetting.Refresh()

        Else
            '2行目以降

            Dim setUnitName As String
            Dim sJokenData As Short
            Dim sJokenid As Short
            Dim sJokenid_1 As Short

            '対象Jokenを検索
            sJokenData = FindJoken(lCondNo)
            If sJokenData = -1 Then
                Exit Sub
            End If

            'Unit設定
            setUnitName = grdJoken(grdJoken_UNIT_Column.Index, sJokenData).Value
            ' An unchanged unit leaves the steps and their tools untouched.
            If BaseStation_Combo.Text = getUnitNameFromID(setUnitName) Then
                Exit Sub
            End If

            sJokenid_1 = 0

            ' Walks grdJoken from the first row of lCondNo until the condition number changes,
            ' writing grid rows 0, 1, 2, ... alongside. Grid row k therefore pairs with the k-th
            ' grdJoken row of the condition.
            For sJokenid = sJokenData To grdJoken.Rows.Count - 1
                If grdJoken(grdJoken_CONDNO_Column.Index, sJokenid).Value <> lCondNo Then
                    Exit For
                End If

                grdJoken(grdJoken_UNIT_Column.Index, sJokenid).Value = getUnitIDFromName(BaseStation_Combo.Text)
                Conditions_DataGrid.Item(Unit_Column.Index, sJokenid_1).Value = BaseStation_Combo.Text

                sJokenid_1 = sJokenid_1 + 1
            Next

            Dim tool_name As String
            ' The base tool is kept when it is empty or still offered by the new unit. Otherwise
            ' it is cleared, and each step loses its tool (ID 0, empty cell) and has its dependent
            ' values reset.
            If BaseTool_Combo.Text = "" Then
            ElseIf IsToolNameSelectUnit(BaseStation_Combo.Text, BaseTool_Combo.Text) Then
            Else
                ' Changing the index here raises BaseTool_Combo.SelectedIndexChanged.
                BaseTool_Combo.SelectedIndex = -1

                sJokenid_1 = 0

                'Condition側のToolのみクリア
                For sJokenid = sJokenData To grdJoken.Rows.Count - 1
                    If grdJoken(grdJoken_CONDNO_Column.Index, sJokenid).Value <> lCondNo Then
                        Exit For
                    End If
                    grdJoken(grdJoken_TOOLNO_Column.Index, sJokenid).Value = 0
                    Conditions_DataGrid.Item(Tool_Column.Index, sJokenid_1).Value = ""

                    conditionParamReset_ToolChanged(sJokenid_1)

                    sJokenid_1 = sJokenid_1 + 1
                Next

                Set_CondSet_DetealSettingActive(CondSet_DetealSettingActive, BaseTool_Combo.Text)

                SetDetealSettingTabEnable()

            End If

            ' Rebuilding the list for the new unit would drop the current text, so the name is
            ' saved and written back afterwards.
            tool_name = BaseTool_Combo.Text

            setBaseTool_Combo(getUnitIDFromName(BaseStation_Combo.Text))

            BaseTool_Combo.Text = tool_name


            ' A unit whose tool list is empty leaves the tool combo disabled.
            If BaseTool_Combo.Items.Count <> 0 Then
                setComboEnabled(BaseTool_Combo, True)
            Else
                setComboEnabled(BaseTool_Combo, False)
            End If

            If IsMillingToolName(BaseTool_Combo.Text) Then
                Milling_TabEnable = True
            Else
                Milling_TabEnable = False
            End If

            If IsVCutToolName(BaseTool_Combo.Text) Then
                VCut_TabEnable = True
            Else
                VCut_TabEnable = False
            End If

            Tab_CutSetting.Refresh()

        End If

    End Sub

    ''' <summary>
    ''' The first event after BaseTool_Combo_ChangeFlag is cleared only re-arms it. Before any step
    ''' exists, a tool only enables Cond_Add_Button and the detail settings. Once steps exist, the
    ''' tool ID goes to every consecutive grdJoken row of lCondNo and to grid rows from 0, each
    ''' row's dependent values are reset, and the flute settings are refreshed.
    ''' </summary>
    Private Sub BaseTool_Combo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BaseTool_Combo.SelectedIndexChanged

        If BaseTool_Combo_ChangeFlag = False Then 'initialize()-->setBaseTool_Combo()-->プロトタイプ起動
            BaseTool_Combo_ChangeFlag = True
            Exit Sub
        End If

        If BaseTool_Combo.Text = "" Then
            Exit Sub
        End If

        If IsMillingToolName(BaseTool_Combo.Text) Then
            Milling_TabEnable = True
        Else
            Milling_TabEnable = False
        End If

        If IsVCutToolName(BaseTool_Combo.Text) Then
            VCut_TabEnable = True
        Else
            VCut_TabEnable = False
        End If

        Tab_CutSetting.Refresh()

        If Conditions_DataGrid.Rows.Count = 1 Then
            '1行目
            Cond_Add_Button.Enabled = True

            Set_CondSet_DetealSettingActive(CondSet_DetealSettingActive, BaseTool_Combo.Text)

            SetDetealSettingTabEnable()

        Else

            '2行目以降

            Dim setToolName As String
            Dim sJokenData As Short
            Dim sJokenid As Short
            Dim sJokenid_1 As Short

            '対象Jokenを検索
            sJokenData = FindJoken(lCondNo)
            If sJokenData = -1 Then
                Exit Sub
            End If

            'Tool設定
            setToolName = grdJoken(grdJoken_TOOLNO_Column.Index, sJokenData).Value
            ' Re-selecting the tool already stored in the first step changes nothing, so step
            ' values are not reset.
            If BaseTool_Combo.Text = getToolNameFromID(setToolName) Then
                Exit Sub
            End If

            sJokenid_1 = 0

            For sJokenid = sJokenData To grdJoken.Rows.Count - 1
                If grdJoken(grdJoken_CONDNO_Column.Index, sJokenid).Value <> lCondNo Then
                    Exit For
                End If
                grdJoken(grdJoken_TOOLNO_Column.Index, sJokenid).Value = getToolIDFromName(BaseTool_Combo.Text)
                Conditions_DataGrid.Item(Tool_Column.Index, sJokenid_1).Value = BaseTool_Combo.Text

                conditionParamReset_ToolChanged(sJokenid_1)

                sJokenid_1 = sJokenid_1 + 1

            Next

            Set_CondSet_DetealSettingActive(CondSet_DetealSettingActive, BaseTool_Combo.Text)

            SetDetealSettingTabEnable()

            Flute_ParamEnabledSet(Flute_Check.CheckState)
            FluteParamDefaultSet()

        End If

    End Sub

    ''' <summary>
    ''' Keeps a row's tool consistent with its unit: a tool the unit does not offer is cleared. The
    ''' row's dependent values are reset whether or not the tool changed, and a row without a unit
    ''' is left alone.
    ''' </summary>
    Private Sub Conditions_DataGrid_ToolComboBox_ReSet(ByVal sRow As Short)

        Dim ForceEdit_exe As Boolean = False

        If Conditions_DataGrid.Item(Unit_Column.Index, sRow).Value = "" Then
            Exit Sub
        End If

        If Not IsToolNameSelectUnit(Conditions_DataGrid.Item(Unit_Column.Index, sRow).Value, Conditions_DataGrid.Item(Tool_Column.Index, sRow).Value) Then
            ForceEdit_exe = True
        End If

        If ForceEdit_exe Then
            Conditions_DataGrid.Item(Tool_Column.Index, sRow).Value = ""
        End If

        conditionParamReset_ToolChanged(sRow)

    End Sub

    Private Sub MachineInfo_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MachineInfo_Button.Click

        ' Show opens the dialog without blocking this form.
        MachineInfoDialog.Show()

    End Sub

    Private Sub MillingJointHText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MillingJointHeight_Text.MouseDown

    End Sub

    Private Sub MillingJointLText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MillingJointLong_Text.MouseDown

    End Sub

    Private Sub MillingJointNumText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MillingJointNum_Text.MouseDown

    End Sub

    ''' <summary>
    ''' Stores a blade choice. The combo index is used as a grdPEN row index to fetch the pen name
    ''' for the cell, so the list order must match grdPEN's rows. grdJoken gets the ID looked up
    ''' from that name.
    ''' </summary>
    Private Sub Conditions_DataGrid_BladeComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim unitcomboeditingcontrol_ As DataGridViewComboBoxEditingControl = sender

        Dim sRow As Short
        Dim jokenId As Short


        sRow = Conditions_DataGrid.CurrentCell.RowIndex

        jokenId = Conditions_DataGrid_grdJokenIndexList(sRow)

        Conditions_DataGrid.Item(Blade_Column.Index, sRow).Value = grdPEN(grdPEN_PENNAME_Column.Index, unitcomboeditingcontrol_.SelectedIndex).Value

        grdJoken(grdJoken_CUTTERNO_Column.Index, jokenId).Value = getBladeIDFromName(Conditions_DataGrid.Item(Blade_Column.Index, sRow).Value)

    End Sub

    ''' <summary>
    ''' Stores a cut direction. The combo index gives the name shown in the cell, and grdJoken gets
    ''' the ID mapped back from that name, so GetCutDirName and GetCutDirID must agree on the names.
    ''' </summary>
    Private Sub Conditions_DataGrid_UpDownCutComboBox_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim unitcomboeditingcontrol_ As DataGridViewComboBoxEditingControl = sender

        Dim sRow As Short
        Dim jokenId As Short


        sRow = Conditions_DataGrid.CurrentCell.RowIndex

        jokenId = Conditions_DataGrid_grdJokenIndexList(sRow)

        Conditions_DataGrid.Item(UpDownCut_Column.Index, sRow).Value = GetCutDirName(unitcomboeditingcontrol_.SelectedIndex)

        grdJoken(grdJoken_CUTDIR_Column.Index, jokenId).Value = GetCutDirID(Conditions_DataGrid.Item(UpDownCut_Column.Index, sRow).Value)

    End Sub
#End Region

#End Region

End Class

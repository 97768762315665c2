' Keeps the cut-condition grid consistent after a row's tool cell changes, and controls which
' settings tabs can be selected. conditionParamReset_ToolChanged decides which parameter cells of
' the row can be edited. An empty tool disables them all. A non-numeric tool name takes its flags
' from the matching ToolData entry, and a numeric tool takes them from the shared BaseToolParam.
' Each of the two default-set methods then fills empty cells with defaults, replaces values that
' Conditions_DataGrid_CheckSetParam rejects, and passes every handled cell to
' Conditions_DataGrid_SetgrdJoken. Last, the whole grid is scanned for milling and V-cut tools to
' set the tab flags that the Selecting handler reads to allow or cancel a tab change.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Partial Friend Class CondSet
    Inherits System.Windows.Forms.Form

#Region "condition grid settings"
    ''' <summary>
    ''' Recomputes the editable state and defaults of one grid row from the tool in its tool cell.
    ''' The name branch and the number branch each need both their selection flag and a matching
    ''' IsNumeric result. A cell that is numeric while only ToolNameSelect is set, or a name while
    ''' only ToolNumberSelect is set, leaves the parameter cells in their previous state. The tab
    ''' flags at the end are recomputed on every call, whatever branch ran.
    ''' </summary>
    Private Sub conditionParamReset_ToolChanged(ByVal changedRow As Short)
        ' The unit cell is only ever disabled here. When UnitSelect is True this method leaves
        ' that cell's state unchanged.
        If CFGFileData.Tool.UnitSelect = False Then
            Conditions_DataGrid_SetEnable(Unit_Column.Index, changedRow, False)
        End If
        ' With no tool chosen, every parameter column of the row is made read-only and grey.
        ' Existing values stay in the cells, and no defaults are applied.
        If Conditions_DataGrid.Item(Tool_Column.Index, changedRow).Value = "" Then
            Conditions_DataGrid_SetEnable(Blade_Column.Index, changedRow, False)
            Conditions_DataGrid_SetEnable(Press_Column.Index, changedRow, False)
            Conditions_DataGrid_SetEnable(ZPos_Column.Index, changedRow, False)
            Conditions_DataGrid_SetEnable(Speed_Column.Index, changedRow, False)
            Conditions_DataGrid_SetEnable(CuttingCount_Column.Index, changedRow, False)
            Conditions_DataGrid_SetEnable(UpDownCut_Column.Index, changedRow, False)
            Conditions_DataGrid_SetEnable(Rpm_Column.Index, changedRow, False)
            Conditions_DataGrid_SetEnable(ZSpeed_Column.Index, changedRow, False)
            Conditions_DataGrid_SetEnable(VUncut_Column.Index, changedRow, False)
            Conditions_DataGrid_SetEnable(VOffset_Column.Index, changedRow, False)
        Else
            ''一覧の”工具名称”で選択した工具の設定を一覧に設定
            If CFGFileData.Tool.ToolNameSelect = True Then
                ' Only non-numeric text is treated as a tool name. Numeric text is left to the
                ' tool-number branch below.
                If IsNumeric(Conditions_DataGrid.Item(Tool_Column.Index, changedRow).Value) = False Then
                    Dim toolIndex As Short
                    ' getToolDataIndexFromName returns -1 for a name it cannot match, and this
                    ' block guards against that value.
                    toolIndex = getToolDataIndexFromName(Conditions_DataGrid.Item(Tool_Column.Index, changedRow).Value)
                    ' An unknown tool name skips the cell settings below. The milling and V-cut
                    ' tab flags and the tab draw mode are still recomputed.
                    If toolIndex <> -1 Then
                        ' Each column is enabled exactly when the named tool's matching ...Set
                        ' flag is True, so a tool with BladeSet False gets a read-only grey blade
                        ' cell.
                        Conditions_DataGrid_SetEnable(Blade_Column.Index, changedRow, CFGFileData.Tool.ToolData(toolIndex).BladeSet)
                        Conditions_DataGrid_SetEnable(Press_Column.Index, changedRow, CFGFileData.Tool.ToolData(toolIndex).PressSet)
                        Conditions_DataGrid_SetEnable(ZPos_Column.Index, changedRow, CFGFileData.Tool.ToolData(toolIndex).ZPosSet)
                        Conditions_DataGrid_SetEnable(Speed_Column.Index, changedRow, CFGFileData.Tool.ToolData(toolIndex).SpeedSet)
                        Conditions_DataGrid_SetEnable(CuttingCount_Column.Index, changedRow, CFGFileData.Tool.ToolData(toolIndex).CuttingCountSet)
                        Conditions_DataGrid_SetEnable(UpDownCut_Column.Index, changedRow, CFGFileData.Tool.ToolData(toolIndex).UpDownCutSet)
                        Conditions_DataGrid_SetEnable(Rpm_Column.Index, changedRow, CFGFileData.Tool.ToolData(toolIndex).RpmSet)
                        Conditions_DataGrid_SetEnable(ZSpeed_Column.Index, changedRow, CFGFileData.Tool.ToolData(toolIndex).ZSpeedSet)
                        Conditions_DataGrid_SetEnable(VUncut_Column.Index, changedRow, CFGFileData.Tool.ToolData(toolIndex).VUncutSet)
                        Conditions_DataGrid_SetEnable(VOffset_Column.Index, changedRow, CFGFileData.Tool.ToolData(toolIndex).VOffsetSet)
                        ' Runs after the enable pass. The called method repeats the name lookup
                        ' itself and writes only the columns whose flag is set.
                        conditionParamReset_ToolParamDefaultSet(changedRow)
                        ' The header belongs to the whole Press column, not to this row. The tool
                        ' of the most recently changed named row therefore decides the header
                        ' shown for every row.
                        If CFGFileData.Tool.ToolData(toolIndex).PressTypeG = True Then 'G.工具スピードのプレス値
                            Conditions_DataGrid.Columns(Press_Column.Index).HeaderCell.Value = My.Resources.str0323
                        Else
                            Conditions_DataGrid.Columns(Press_Column.Index).HeaderCell.Value = My.Resources.str0336
                        End If
                    End If
                End If
            End If
            '一覧の”工具番号”で選択した工具の設定を一覧に設定
            If CFGFileData.Tool.ToolNumberSelect = True Then
                ' ''数字の場合
                If IsNumeric(Conditions_DataGrid.Item(Tool_Column.Index, changedRow).Value) = True Then
                    ' Every numeric tool number shares the single BaseToolParam flag set, so tool
                    ' 3 and tool 7 get identical editable columns.
                    Conditions_DataGrid_SetEnable(Blade_Column.Index, changedRow, CFGFileData.Tool.BaseToolParam.BladeSet)
                    Conditions_DataGrid_SetEnable(Press_Column.Index, changedRow, CFGFileData.Tool.BaseToolParam.PressSet)
                    Conditions_DataGrid_SetEnable(ZPos_Column.Index, changedRow, CFGFileData.Tool.BaseToolParam.ZPosSet)
                    Conditions_DataGrid_SetEnable(Speed_Column.Index, changedRow, CFGFileData.Tool.BaseToolParam.SpeedSet)
                    Conditions_DataGrid_SetEnable(CuttingCount_Column.Index, changedRow, CFGFileData.Tool.BaseToolParam.CuttingCountSet)
                    Conditions_DataGrid_SetEnable(UpDownCut_Column.Index, changedRow, CFGFileData.Tool.BaseToolParam.UpDownCutSet)
                    Conditions_DataGrid_SetEnable(Rpm_Column.Index, changedRow, CFGFileData.Tool.BaseToolParam.RpmSet)
                    Conditions_DataGrid_SetEnable(ZSpeed_Column.Index, changedRow, CFGFileData.Tool.BaseToolParam.ZSpeedSet)
                    Conditions_DataGrid_SetEnable(VUncut_Column.Index, changedRow, CFGFileData.Tool.BaseToolParam.VUncutSet)
                    Conditions_DataGrid_SetEnable(VOffset_Column.Index, changedRow, CFGFileData.Tool.BaseToolParam.VOffsetSet)
                    ' This call repeats the IsNumeric test and returns at once for non-numeric
                    ' text.
                    conditionParamReset_BaseToolParamDefaultSet(changedRow)
                End If
            End If
        End If
        ' ''フライス用工具を選択した場合、”フライス”タブを使用可能に設定
        If FindMillingToolName() = False Then
            ' ''フライス用工具以外の場合
            Milling_TabEnable = False
        Else
            ' ''フライス用工具の場合
            Milling_TabEnable = True
        End If
        ' ''Ｖカットオフセット工具を選択した場合は"Ｖカット"タグを使用可能に設定
        If FindVCutToolName() = False Then
            ' ''Ｖカットオフセット工具以外の場合
            VCut_TabEnable = False
        Else
            ' ''Ｖカットオフセット工具の場合
            VCut_TabEnable = True
        End If

        ' Set on every call, after both tab flags have been updated.
        Me.Tab_CutSetting.DrawMode = TabDrawMode.OwnerDrawFixed
    End Sub

    ''' <summary>
    ''' Completes a row whose tool was chosen by name, using that tool's ToolData entry. For each
    ''' column whose ...Set flag is True, an empty cell receives the default, and an existing value
    ''' is parsed and checked, then replaced by the default if the check fails. Any non-empty
    ''' numeric cell must hold text that Single.Parse accepts in the current culture, or the parse
    ''' throws. Columns whose flag is False are left untouched, except cutting count, which is
    ''' forced to 1.
    ''' </summary>
    Private Sub conditionParamReset_ToolParamDefaultSet(ByVal changedRow As Short)
        ' 工具種設定：

        ' 工具設定一覧を確定するために、工具種設定種では工具設定の空いた項目を工具種設定の
        ' デフォルト値で設定するよう動作する。デフォルト設定外れの場合はデフォルト値を設定する。
        ' 工具は工具名称により選択されており、その名称の工具設定の合致のものに対してデフォルト設定を行う。
        Dim toolIndex As Short
        ' The lookup repeats the caller's lookup so the method can run on its own. An unmatched
        ' name leaves the row unchanged.
        toolIndex = getToolDataIndexFromName(Conditions_DataGrid.Item(Tool_Column.Index, changedRow).Value)
        If toolIndex = -1 Then
            Exit Sub
        End If

        ''Bladeの再設定
        If CFGFileData.Tool.ToolData(toolIndex).BladeSet = True Then
            'データが入っていない場合は初期値セット
            If Conditions_DataGrid.Item(Blade_Column.Index, changedRow).Value = "" Then
                ' The default blade is the pen name in the first row of grdPEN, so that grid must
                ' hold at least one row. A blade already present is kept without any check.
                Conditions_DataGrid.Item(Blade_Column.Index, changedRow).Value = grdPEN.Item(grdPEN_PENNAME_Column.Index, 0).Value
            End If
            ' Runs whether or not a default was written, so a kept blade is still passed on.
            Conditions_DataGrid_SetgrdJoken(Blade_Column.Index, changedRow)
        End If

        Dim result As Boolean
        Dim tmpValue As Single

        ''pressure set
        If CFGFileData.Tool.ToolData(toolIndex).PressSet = True Then
            ' Numeric columns treat only Nothing as empty, unlike the blade and up/down cells,
            ' which compare against an empty string.
            If Conditions_DataGrid.Item(Press_Column.Index, changedRow).Value Is Nothing Then
                Conditions_DataGrid.Item(Press_Column.Index, changedRow).Value = CFGFileData.Tool.ToolData(toolIndex).PressParam.DefaultParam
            Else
                tmpValue = Single.Parse(CStr(Conditions_DataGrid.Item(Press_Column.Index, changedRow).Value))
                ' A False result means the value is out of the tool's accepted range. The cell is
                ' then reset to PressParam.DefaultParam, and a True result keeps the user's value
                ' unchanged.
                result = Conditions_DataGrid_CheckSetParam(Press_Column.Index, changedRow, tmpValue)
                If result = False Then
                    Conditions_DataGrid.Item(Press_Column.Index, changedRow).Value = CFGFileData.Tool.ToolData(toolIndex).PressParam.DefaultParam
                End If
            End If
            Conditions_DataGrid_SetgrdJoken(Press_Column.Index, changedRow)
        End If

        ''ZPos set
        If CFGFileData.Tool.ToolData(toolIndex).ZPosSet = True Then
            ' The grid shows the Z position in view form, while ZPosParam holds it in save form.
            ' The two are converted using the work thickness of the current condition set.
            Dim zPosCompenValue As Single
            Dim condSetID As Short = FindCondSetID(lCondNo)
            ' The thickness is read from the mWorkTHICKNESS column of the grdCondSet row that
            ' FindCondSetID returns for lCondNo.
            zPosCompenValue = grdCondSet.Item(grdCondSet_mWorkTHICKNESS_Column.Index, condSetID).Value
            If Conditions_DataGrid.Item(ZPos_Column.Index, changedRow).Value Is Nothing Then
                ' The default is stored in save form, so it is converted to view form before it is
                ' written to the cell.
                GetZPosViewParamFromZPosSaveParam(tmpValue, CFGFileData.Tool.ToolData(toolIndex).ZPosParam.DefaultParam, zPosCompenValue)
                Conditions_DataGrid.Item(ZPos_Column.Index, changedRow).Value = tmpValue
            Else
                tmpValue = Single.Parse(CStr(Conditions_DataGrid.Item(ZPos_Column.Index, changedRow).Value))
                ' The same variable serves as input and output. tmpValue is replaced by its save
                ' form for the check, while the cell keeps its displayed value if the check
                ' passes.
                GetZPosSaveParamFromZPosViewParam(tmpValue, tmpValue, zPosCompenValue)
                result = Conditions_DataGrid_CheckSetParam(ZPos_Column.Index, changedRow, tmpValue)
                If result = False Then
                    ' A rejected value is replaced by the default in view form, never by the
                    ' save-form number that was checked.
                    GetZPosViewParamFromZPosSaveParam(tmpValue, CFGFileData.Tool.ToolData(toolIndex).ZPosParam.DefaultParam, zPosCompenValue)
                    Conditions_DataGrid.Item(ZPos_Column.Index, changedRow).Value = tmpValue
                End If
            End If
            Conditions_DataGrid_SetgrdJoken(ZPos_Column.Index, changedRow)
        End If

        ''speed set
        If CFGFileData.Tool.ToolData(toolIndex).SpeedSet = True Then
            If Conditions_DataGrid.Item(Speed_Column.Index, changedRow).Value Is Nothing Then
                ' The speed default is converted from mm by ChangeSpeedUnit_mmToPlotterUnit before
                ' it is written. An existing cell value is checked as it stands, with no
                ' conversion.
                Conditions_DataGrid.Item(Speed_Column.Index, changedRow).Value = ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.ToolData(toolIndex).SpeedParam.DefaultParam)
            Else
                tmpValue = Single.Parse(CStr(Conditions_DataGrid.Item(Speed_Column.Index, changedRow).Value))
                result = Conditions_DataGrid_CheckSetParam(Speed_Column.Index, changedRow, tmpValue)
                If result = False Then
                    Conditions_DataGrid.Item(Speed_Column.Index, changedRow).Value = ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.ToolData(toolIndex).SpeedParam.DefaultParam)
                End If
            End If
            Conditions_DataGrid_SetgrdJoken(Speed_Column.Index, changedRow)
        End If

        ''cutting count set
        If CFGFileData.Tool.ToolData(toolIndex).CuttingCountSet = True Then
            If Conditions_DataGrid.Item(CuttingCount_Column.Index, changedRow).Value Is Nothing Then
                ' Cutting count follows the same empty, check and default rule as pressure.
                Conditions_DataGrid.Item(CuttingCount_Column.Index, changedRow).Value = CFGFileData.Tool.ToolData(toolIndex).CuttingCountParam.DefaultParam
            Else
                tmpValue = Single.Parse(CStr(Conditions_DataGrid.Item(CuttingCount_Column.Index, changedRow).Value))
                result = Conditions_DataGrid_CheckSetParam(CuttingCount_Column.Index, changedRow, tmpValue)
                If result = False Then
                    Conditions_DataGrid.Item(CuttingCount_Column.Index, changedRow).Value = CFGFileData.Tool.ToolData(toolIndex).CuttingCountParam.DefaultParam
                End If
            End If
            Conditions_DataGrid_SetgrdJoken(CuttingCount_Column.Index, changedRow)
        Else
            ' A tool without a cutting-count setting gets a count of 1, overwriting any entry. It
            ' is passed on like the other columns, which this branch alone does when its flag is
            ' off.
            Conditions_DataGrid.Item(CuttingCount_Column.Index, changedRow).Value = 1
            Conditions_DataGrid_SetgrdJoken(CuttingCount_Column.Index, changedRow)
        End If

        ''up down cut set
        If CFGFileData.Tool.ToolData(toolIndex).UpDownCutSet = True Then
            ' Only an empty direction is filled, with the entry GetCutDirName returns for 0. A
            ' direction that is already present is not validated.
            If Conditions_DataGrid.Item(UpDownCut_Column.Index, changedRow).Value = "" Then
                Conditions_DataGrid.Item(UpDownCut_Column.Index, changedRow).Value = GetCutDirName(0)
            End If
            Conditions_DataGrid_SetgrdJoken(UpDownCut_Column.Index, changedRow)
        End If

        ''rpm set
        If CFGFileData.Tool.ToolData(toolIndex).RpmSet = True Then
            ' Rpm, Z speed, V uncut and V offset follow the pressure pattern exactly. Their
            ' defaults are written without unit conversion.
            If Conditions_DataGrid.Item(Rpm_Column.Index, changedRow).Value Is Nothing Then
                Conditions_DataGrid.Item(Rpm_Column.Index, changedRow).Value = CFGFileData.Tool.ToolData(toolIndex).RpmParam.DefaultParam
            Else
                tmpValue = Single.Parse(CStr(Conditions_DataGrid.Item(Rpm_Column.Index, changedRow).Value))
                result = Conditions_DataGrid_CheckSetParam(Rpm_Column.Index, changedRow, tmpValue)
                If result = False Then
                    Conditions_DataGrid.Item(Rpm_Column.Index, changedRow).Value = CFGFileData.Tool.ToolData(toolIndex).RpmParam.DefaultParam
                End If
            End If
            Conditions_DataGrid_SetgrdJoken(Rpm_Column.Index, changedRow)
        End If

        ''z speed set
        If CFGFileData.Tool.ToolData(toolIndex).ZSpeedSet = True Then
            If Conditions_DataGrid.Item(ZSpeed_Column.Index, changedRow).Value Is Nothing Then
                Conditions_DataGrid.Item(ZSpeed_Column.Index, changedRow).Value = CFGFileData.Tool.ToolData(toolIndex).ZSpeedParam.DefaultParam
            Else
                tmpValue = Single.Parse(CStr(Conditions_DataGrid.Item(ZSpeed_Column.Index, changedRow).Value))
                result = Conditions_DataGrid_CheckSetParam(ZSpeed_Column.Index, changedRow, tmpValue)
                If result = False Then
                    Conditions_DataGrid.Item(ZSpeed_Column.Index, changedRow).Value = CFGFileData.Tool.ToolData(toolIndex).ZSpeedParam.DefaultParam
                End If
            End If
            Conditions_DataGrid_SetgrdJoken(ZSpeed_Column.Index, changedRow)
        End If

        ''v uncut set
        If CFGFileData.Tool.ToolData(toolIndex).VUncutSet = True Then
            ' The V uncut cell is filled only when this tool's VUncutSet is True. The V-cut tab
            ' flag is decided separately, by FindVCutToolName.
            If Conditions_DataGrid.Item(VUncut_Column.Index, changedRow).Value Is Nothing Then
                Conditions_DataGrid.Item(VUncut_Column.Index, changedRow).Value = CFGFileData.Tool.ToolData(toolIndex).VUncutParam.DefaultParam
            Else
                tmpValue = Single.Parse(CStr(Conditions_DataGrid.Item(VUncut_Column.Index, changedRow).Value))
                result = Conditions_DataGrid_CheckSetParam(VUncut_Column.Index, changedRow, tmpValue)
                If result = False Then
                    Conditions_DataGrid.Item(VUncut_Column.Index, changedRow).Value = CFGFileData.Tool.ToolData(toolIndex).VUncutParam.DefaultParam
                End If
            End If
            Conditions_DataGrid_SetgrdJoken(VUncut_Column.Index, changedRow)
        End If

        ''v offset set
        If CFGFileData.Tool.ToolData(toolIndex).VOffsetSet = True Then
            If Conditions_DataGrid.Item(VOffset_Column.Index, changedRow).Value Is Nothing Then
                Conditions_DataGrid.Item(VOffset_Column.Index, changedRow).Value = CFGFileData.Tool.ToolData(toolIndex).VOffsetParam.DefaultParam
            Else
                tmpValue = Single.Parse(CStr(Conditions_DataGrid.Item(VOffset_Column.Index, changedRow).Value))
                result = Conditions_DataGrid_CheckSetParam(VOffset_Column.Index, changedRow, tmpValue)
                If result = False Then
                    Conditions_DataGrid.Item(VOffset_Column.Index, changedRow).Value = CFGFileData.Tool.ToolData(toolIndex).VOffsetParam.DefaultParam
                End If
            End If
            Conditions_DataGrid_SetgrdJoken(VOffset_Column.Index, changedRow)
        End If
    End Sub
    ''' <summary>
    ''' Completes a row whose tool cell holds a number, taking every flag and default from
    ''' CFGFileData.Tool.BaseToolParam. Apart from that source, it follows the same steps as the
    ''' named-tool version, including the Z-position view and save conversion and the forced cutting
    ''' count of 1.
    ''' </summary>
    Private Sub conditionParamReset_BaseToolParamDefaultSet(ByVal changedRow As Short)
        ' 工具設定未選択（すなわち”工具”項目が数字）：

        ' 工具基本設定を確定するために、工具基本設定種では工具設定の空いた項目を基本設定の
        ' デフォルト値で設定するよう動作する。デフォルト設定外れの場合はデフォルト値を設定する。
        If IsNumeric(Conditions_DataGrid.Item(Tool_Column.Index, changedRow).Value) = False Then
            ' Named tools are left unchanged here, so the caller's numeric check is enforced
            ' again.
            Exit Sub
        End If
        ''Bladeの再設定
        If CFGFileData.Tool.BaseToolParam.BladeSet = True Then
            'データが入っていない場合は初期値セット
            If Conditions_DataGrid.Item(Blade_Column.Index, changedRow).Value = "" Then
                ' The blade default again comes from the first row of grdPEN.
                Conditions_DataGrid.Item(Blade_Column.Index, changedRow).Value = grdPEN.Item(grdPEN_PENNAME_Column.Index, 0).Value
            End If
            Conditions_DataGrid_SetgrdJoken(Blade_Column.Index, changedRow)
        End If

        Dim result As Boolean
        Dim tmpValue As Single

        ''pressure set
        If CFGFileData.Tool.BaseToolParam.PressSet = True Then
            If Conditions_DataGrid.Item(Press_Column.Index, changedRow).Value Is Nothing Then
                ' The default is written only when the cell is Nothing. Text that cannot be parsed
                ' in the Else branch makes Single.Parse throw.
                Conditions_DataGrid.Item(Press_Column.Index, changedRow).Value = CFGFileData.Tool.BaseToolParam.PressParam.DefaultParam
            Else
                tmpValue = Single.Parse(CStr(Conditions_DataGrid.Item(Press_Column.Index, changedRow).Value))
                result = Conditions_DataGrid_CheckSetParam(Press_Column.Index, changedRow, tmpValue)
                If result = False Then
                    Conditions_DataGrid.Item(Press_Column.Index, changedRow).Value = CFGFileData.Tool.BaseToolParam.PressParam.DefaultParam
                End If
            End If
            Conditions_DataGrid_SetgrdJoken(Press_Column.Index, changedRow)
        End If

        ''ZPos set
        If CFGFileData.Tool.BaseToolParam.ZPosSet = True Then
            Dim zPosCompenValue As Single
            ' The Z position conversion uses the current condition set's work thickness, exactly
            ' as for named tools.
            Dim condSetID As Short = FindCondSetID(lCondNo)
            zPosCompenValue = grdCondSet.Item(grdCondSet_mWorkTHICKNESS_Column.Index, condSetID).Value
            If Conditions_DataGrid.Item(ZPos_Column.Index, changedRow).Value Is Nothing Then
                GetZPosViewParamFromZPosSaveParam(tmpValue, CFGFileData.Tool.BaseToolParam.ZPosParam.DefaultParam, zPosCompenValue)
                Conditions_DataGrid.Item(ZPos_Column.Index, changedRow).Value = tmpValue
            Else
                tmpValue = Single.Parse(CStr(Conditions_DataGrid.Item(ZPos_Column.Index, changedRow).Value))
                ' tmpValue is overwritten with its save form before the range check. The displayed
                ' cell value stays as entered when the check accepts it.
                GetZPosSaveParamFromZPosViewParam(tmpValue, tmpValue, zPosCompenValue)
                result = Conditions_DataGrid_CheckSetParam(ZPos_Column.Index, changedRow, tmpValue)
                If result = False Then
                    GetZPosViewParamFromZPosSaveParam(tmpValue, CFGFileData.Tool.BaseToolParam.ZPosParam.DefaultParam, zPosCompenValue)
                    Conditions_DataGrid.Item(ZPos_Column.Index, changedRow).Value = tmpValue
                End If
            End If
            Conditions_DataGrid_SetgrdJoken(ZPos_Column.Index, changedRow)
        End If

        ''speed set
        If CFGFileData.Tool.BaseToolParam.SpeedSet = True Then
            If Conditions_DataGrid.Item(Speed_Column.Index, changedRow).Value Is Nothing Then
                ' As for named tools, only the speed default is converted from mm.
                Conditions_DataGrid.Item(Speed_Column.Index, changedRow).Value = ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.BaseToolParam.SpeedParam.DefaultParam)
            Else
                tmpValue = Single.Parse(CStr(Conditions_DataGrid.Item(Speed_Column.Index, changedRow).Value))
                result = Conditions_DataGrid_CheckSetParam(Speed_Column.Index, changedRow, tmpValue)
                If result = False Then
                    Conditions_DataGrid.Item(Speed_Column.Index, changedRow).Value = ChangeSpeedUnit_mmToPlotterUnit(CFGFileData.Tool.BaseToolParam.SpeedParam.DefaultParam)
                End If
            End If
            Conditions_DataGrid_SetgrdJoken(Speed_Column.Index, changedRow)
        End If

        ''cutting count set
        If CFGFileData.Tool.BaseToolParam.CuttingCountSet = True Then
            If Conditions_DataGrid.Item(CuttingCount_Column.Index, changedRow).Value Is Nothing Then
                Conditions_DataGrid.Item(CuttingCount_Column.Index, changedRow).Value = CFGFileData.Tool.BaseToolParam.CuttingCountParam.DefaultParam
            Else
                tmpValue = Single.Parse(CStr(Conditions_DataGrid.Item(CuttingCount_Column.Index, changedRow).Value))
                result = Conditions_DataGrid_CheckSetParam(CuttingCount_Column.Index, changedRow, tmpValue)
                If result = False Then
                    Conditions_DataGrid.Item(CuttingCount_Column.Index, changedRow).Value = CFGFileData.Tool.BaseToolParam.CuttingCountParam.DefaultParam
                End If
            End If
            Conditions_DataGrid_SetgrdJoken(CuttingCount_Column.Index, changedRow)
        Else
            ' Without a cutting-count setting, numeric tools also get the fixed count of 1.
            Conditions_DataGrid.Item(CuttingCount_Column.Index, changedRow).Value = 1
            Conditions_DataGrid_SetgrdJoken(CuttingCount_Column.Index, changedRow)
        End If

        ''up down cut set
        If CFGFileData.Tool.BaseToolParam.UpDownCutSet = True Then
            If Conditions_DataGrid.Item(UpDownCut_Column.Index, changedRow).Value = "" Then
                ' Only a missing cut direction is filled. An existing one is kept as it is.
                Conditions_DataGrid.Item(UpDownCut_Column.Index, changedRow).Value = GetCutDirName(0)
            End If
            Conditions_DataGrid_SetgrdJoken(UpDownCut_Column.Index, changedRow)
        End If

        ''rpm set
        If CFGFileData.Tool.BaseToolParam.RpmSet = True Then
            If Conditions_DataGrid.Item(Rpm_Column.Index, changedRow).Value Is Nothing Then
                Conditions_DataGrid.Item(Rpm_Column.Index, changedRow).Value = CFGFileData.Tool.BaseToolParam.RpmParam.DefaultParam
            Else
                tmpValue = Single.Parse(CStr(Conditions_DataGrid.Item(Rpm_Column.Index, changedRow).Value))
                result = Conditions_DataGrid_CheckSetParam(Rpm_Column.Index, changedRow, tmpValue)
                If result = False Then
                    Conditions_DataGrid.Item(Rpm_Column.Index, changedRow).Value = CFGFileData.Tool.BaseToolParam.RpmParam.DefaultParam
                End If
            End If
            Conditions_DataGrid_SetgrdJoken(Rpm_Column.Index, changedRow)
        End If

        ''z speed set
        If CFGFileData.Tool.BaseToolParam.ZSpeedSet = True Then
            If Conditions_DataGrid.Item(ZSpeed_Column.Index, changedRow).Value Is Nothing Then
                Conditions_DataGrid.Item(ZSpeed_Column.Index, changedRow).Value = CFGFileData.Tool.BaseToolParam.ZSpeedParam.DefaultParam
            Else
                tmpValue = Single.Parse(CStr(Conditions_DataGrid.Item(ZSpeed_Column.Index, changedRow).Value))
                result = Conditions_DataGrid_CheckSetParam(ZSpeed_Column.Index, changedRow, tmpValue)
                If result = False Then
                    Conditions_DataGrid.Item(ZSpeed_Column.Index, changedRow).Value = CFGFileData.Tool.BaseToolParam.ZSpeedParam.DefaultParam
                End If
            End If
            Conditions_DataGrid_SetgrdJoken(ZSpeed_Column.Index, changedRow)
        End If

        ''v uncut set
        If CFGFileData.Tool.BaseToolParam.VUncutSet = True Then
            If Conditions_DataGrid.Item(VUncut_Column.Index, changedRow).Value Is Nothing Then
                Conditions_DataGrid.Item(VUncut_Column.Index, changedRow).Value = CFGFileData.Tool.BaseToolParam.VUncutParam.DefaultParam
            Else
                tmpValue = Single.Parse(CStr(Conditions_DataGrid.Item(VUncut_Column.Index, changedRow).Value))
                result = Conditions_DataGrid_CheckSetParam(VUncut_Column.Index, changedRow, tmpValue)
                If result = False Then
                    Conditions_DataGrid.Item(VUncut_Column.Index, changedRow).Value = CFGFileData.Tool.BaseToolParam.VUncutParam.DefaultParam
                End If
            End If
            Conditions_DataGrid_SetgrdJoken(VUncut_Column.Index, changedRow)
        End If

        ''v offset set
        If CFGFileData.Tool.BaseToolParam.VOffsetSet = True Then
            If Conditions_DataGrid.Item(VOffset_Column.Index, changedRow).Value Is Nothing Then
                Conditions_DataGrid.Item(VOffset_Column.Index, changedRow).Value = CFGFileData.Tool.BaseToolParam.VOffsetParam.DefaultParam
            Else
                tmpValue = Single.Parse(CStr(Conditions_DataGrid.Item(VOffset_Column.Index, changedRow).Value))
                result = Conditions_DataGrid_CheckSetParam(VOffset_Column.Index, changedRow, tmpValue)
                If result = False Then
                    Conditions_DataGrid.Item(VOffset_Column.Index, changedRow).Value = CFGFileData.Tool.BaseToolParam.VOffsetParam.DefaultParam
                End If
            End If
            Conditions_DataGrid_SetgrdJoken(VOffset_Column.Index, changedRow)
        End If
    End Sub

    ''' <summary>
    ''' Sets one cell's editability and background colour. A disabled cell becomes read-only with a
    ''' light grey background. An enabled cell gets a white background, but the Tool and OutputNum
    ''' columns stay read-only even then, so those cells only look editable.
    ''' </summary>
    Private Sub Conditions_DataGrid_SetEnable(ByVal sColumn As Short, ByVal sRow As Short, ByVal setEnable As Boolean)
        ' Indices past the last column or row are ignored without error. For example, with 5 rows,
        ' sRow = 5 exits here.
        If sColumn > Conditions_DataGrid.Columns.Count - 1 Then
            Exit Sub
        End If
        If sRow > Conditions_DataGrid.Rows.Count - 1 Then
            Exit Sub
        End If
        If setEnable = False Then
            Conditions_DataGrid.Item(sColumn, sRow).ReadOnly = True
            Conditions_DataGrid.Item(sColumn, sRow).Style.BackColor = Color.LightGray
        Else
            ' The Or evaluates both comparisons. The tool cell stays read-only even when enabled,
            ' so it can only change through code.
            If sColumn = Tool_Column.Index Or sColumn = OutputNum_Column.Index Then
                Conditions_DataGrid.Item(sColumn, sRow).ReadOnly = True
            Else
                Conditions_DataGrid.Item(sColumn, sRow).ReadOnly = False
            End If

            Conditions_DataGrid.Item(sColumn, sRow).Style.BackColor = Color.White
        End If
    End Sub
    ''' <summary>
    ''' Returns True when any row's tool cell exactly equals toolName. An empty name returns the
    ''' default False at once, and so does an empty grid.
    ''' </summary>
    Private Function FindToolName(toolName As String) As Boolean
        Dim SkipFlag As Boolean
        Dim rowIndex As Short

        SkipFlag = False
        ' ''工具名がないなら
        If toolName = "" Then
            Exit Function
        End If

        For rowIndex = 0 To (Conditions_DataGrid.Rows.Count - 1)
            ' ''工具名の入っているセルを読む
            If (Me.Conditions_DataGrid.Item(Tool_Column.Index, rowIndex).Value = toolName) Then
                SkipFlag = True
                Exit For
            End If
        Next
        FindToolName = SkipFlag
        Exit Function
    End Function


    ''' <summary>
    ''' Returns True as soon as any row's tool passes IsMillingToolName. An empty grid returns
    ''' False, and that result disables the milling tab.
    ''' </summary>
    Private Function FindMillingToolName() As Boolean
        ' FindMillingToolNameはフライス用工具の場合にtrueを返します
        Dim rowIndex As Short
        Dim SkipFlag As Boolean

        SkipFlag = False

        ' The loop counter is a Short, so the row count must stay within the Short range.
        For rowIndex = 0 To (Conditions_DataGrid.Rows.Count - 1)
            If IsMillingToolName(Me.Conditions_DataGrid.Item(Tool_Column.Index, rowIndex).Value) = True Then
                SkipFlag = True
                Exit For
            End If
        Next rowIndex

        FindMillingToolName = SkipFlag
        Exit Function
    End Function

    ''' <summary>
    ''' Returns True when any row holds a tool that IsVCutToolName accepts, stopping at the first
    ''' one. With no such row, the V-cut tab is disabled.
    ''' </summary>
    Private Function FindVCutToolName() As Boolean
        Dim rowIndex As Short
        Dim SkipFlag As Boolean

        SkipFlag = False


        For rowIndex = 0 To (Conditions_DataGrid.Rows.Count - 1)
            If IsVCutToolName(Me.Conditions_DataGrid.Item(Tool_Column.Index, rowIndex).Value) = True Then
                SkipFlag = True
                Exit For
            End If
        Next rowIndex

        FindVCutToolName = SkipFlag
        Exit Function
    End Function

    ''' <summary>
    ''' Cancels the selection of a disabled tab and enables or disables the cut condition controls.
    ''' </summary>
    Private Sub TabControl1_Selecting(sender As Object, e As TabControlCancelEventArgs) Handles Tab_CutSetting.Selecting
        ' Tab pages 0 to 3 map to the base, detail, milling and V-cut flags. Cancelling keeps the
        ' current tab selected. Only page 0 enables the cut-condition selector, so any other tab
        ' locks it. Pages beyond 3 are selected with no change.
        If e.TabPageIndex = 0 Then
            If BaseSetting_TabEnable = False Then
                e.Cancel = True
            Else
                CutCondition_EnabledSet(True)
            End If
        ElseIf e.TabPageIndex = 1 Then
            If DetailSetting_TabEnable = False Then
                e.Cancel = True
            Else
                CutCondition_EnabledSet(False)
            End If
        ElseIf e.TabPageIndex = 2 Then
            If Milling_TabEnable = False Then
                e.Cancel = True
            Else
                CutCondition_EnabledSet(False)
            End If
        ElseIf e.TabPageIndex = 3 Then
            If VCut_TabEnable = False Then
                e.Cancel = True
            Else
                CutCondition_EnabledSet(False)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Switches the cut-condition label, combo box and the add and copy buttons together. The
    ''' colours are set explicitly so that the disabled state shows grey text and a grey combo.
    ''' </summary>
    Private Sub CutCondition_EnabledSet(ByVal setEnabled As Boolean)
        If setEnabled = True Then
            CutConditionNameCombo_Label.ForeColor = SystemColors.ControlText
            CutConditionComboBox.BackColor = SystemColors.Window
            CutConditionComboBox.Enabled = True
            AddCutCondition_Button.Enabled = True
            CopyCutCondition_Button.Enabled = True
        Else
            CutConditionNameCombo_Label.ForeColor = Color.Gray
            CutConditionComboBox.BackColor = Color.LightGray
            CutConditionComboBox.Enabled = False
            AddCutCondition_Button.Enabled = False
            CopyCutCondition_Button.Enabled = False
        End If
    End Sub
#End Region

End Class

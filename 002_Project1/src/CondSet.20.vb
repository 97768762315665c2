' Part of the CondSet form that manages cut-condition settings. It owner-draws the settings tabs
' so the milling and V-cut pages look grey when disabled, and checks that every required field is
' filled before the conditions are accepted. In the conditions grid it handles tool selection and
' keeps Conditions_DataGrid_grdJokenIndexList, which maps each grid row to its row in grdJoken,
' where tool numbers and stored Z positions are written. It also picks a free cut-condition ID and
' converts Z positions between displayed and stored values by the INI Z-position method, using
' CFGFileData and INIFileData flags to decide which fields apply.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Friend Class CondSet
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' DrawItem is raised only when the tab control's DrawMode is owner-drawn, so this handler
    ''' paints every tab header itself: the background first, then the caption, both within
    ''' e.Bounds.
    ''' </summary>
    Private Sub Tab_CutSetting_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles Tab_CutSetting.DrawItem
        Dim tabC As TabControl = CType(sender, TabControl)
        Dim tabP As TabPage = tabC.TabPages(e.Index)
        Dim s As String = tabP.Text
        Dim foreBrush As Brush
        Dim backBrush As Brush

        '文字色とタブの背景色をチェック状態により変える
        Dim flg As Boolean = False
        ' Only page indexes 2 and 3 can appear disabled, tied to Milling_TabEnable and
        ' VCut_TabEnable; for example, with Milling_TabEnable False, tab 2 gets a gray background
        ' while tabs 0 and 1 stay transparent. The text colour is black either way.
        If e.Index = 2 AndAlso Not (Milling_TabEnable) Then flg = True
        If e.Index = 3 AndAlso Not (VCut_TabEnable) Then flg = True

        If flg Then
            foreBrush = Brushes.Black
            backBrush = Brushes.Gray
        Else
            foreBrush = Brushes.Black
            backBrush = Brushes.Transparent
        End If

        '文字列の中心を指定
        Dim sf As New StringFormat()
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center

        'タブの背景を描く
        e.Graphics.FillRectangle(backBrush, e.Bounds)
        'タブの文字列を描く
        e.Graphics.DrawString(s, e.Font, foreBrush, e.Bounds, sf)

    End Sub


    '************************************************************************************
    '   機能      : カット条件の未入力チェック（必須部分(1/2)）
    '   返り値    : True/False
    '               True ：正常終了
    '               False：未入力有り
    '   機能説明  : カット条件の未入力チェックを行う
    '               ※未入力有りの場合、メッセージを表示
    '   備考      : 
    '************************************************************************************
    Private Function CheckCutConditionBlangk() As Boolean
        ' Checks are made in a fixed order: station and base tool, grid rows, work thickness, the
        ' detail tab, then the milling tab. At the first empty field it shows that field's
        ' message, switches Tab_CutSetting to the page holding the field, focuses the control and
        ' jumps to the label with ret still False. Only when every check passes does it return
        ' True.
        Dim strTemp As StrTool
        Dim unitID As Short
        Dim toolID As Short
        Dim i As Short
        Dim WorkThickness As Single
        Dim ret As Boolean = False
        Dim idx As Short
        Dim ToolIdx As Short
        Dim retv As Boolean
        Dim DetailSettingFlag As Boolean
        Dim errF As Boolean = False
        Dim errMsgStr As String = ""
        Dim errSCol As Short = -1
        Dim errSRow As Short = -1

        ' The base station is required only when the tool configuration uses unit selection.
        If CFGFileData.Tool.UnitSelect Then
            If BaseStation_Combo.Text = "" Then
                Call MsgBox(My.Resources.str1291)
                GoTo CheckCutConditionBlangk_Err
            End If
        End If

        If BaseTool_Combo.Text = "" Then
            Call MsgBox(My.Resources.str1297)
            GoTo CheckCutConditionBlangk_Err
        End If

        ' A grid with no rows is rejected before the per-row loop, so that loop always sees at
        ' least one row.
        If Conditions_DataGrid.Rows.Count = 0 Then
            Call MsgBox(My.Resources.str1345)
            GoTo CheckCutConditionBlangk_Err
        End If

        ' The loop stops at the first row whose unit (when UnitSelect) or tool cell is empty.
        ' Because of Exit For, i still holds that row's index, and errSCol records which column
        ' failed.
        For i = 0 To Conditions_DataGrid.Rows.Count - 1
            If CFGFileData.Tool.UnitSelect Then

                If Conditions_DataGrid.Item(Unit_Column.Index, i).Value = "" Then
                    errMsgStr = My.Resources.str1291
                    errSCol = Unit_Column.Index
                    Conditions_DataGrid_UnitComboBox_OpenFlag = False
                    errF = True
                    Exit For
                End If
                unitID = getUnitIDFromName(Conditions_DataGrid.Item(Unit_Column.Index, i).Value)
            End If

            If Conditions_DataGrid.Item(Tool_Column.Index, i).Value = "" Then
                errMsgStr = My.Resources.str1053
                errSCol = Tool_Column.Index
                errF = True
                Exit For
            End If
            toolID = getToolDataIndexFromName(Conditions_DataGrid.Item(Tool_Column.Index, i).Value)
        Next

        If errF Then
            ' i is zero-based, so the message shows i + 1; an empty tool cell in the third row (i
            ' = 2) is reported as row 3.
            errMsgStr = My.Resources.str0803 & CStr(i + 1) & vbNewLine & errMsgStr
            MsgBox(errMsgStr)
            ' Making the failing cell current moves the user straight to the missing entry before
            ' returning False.
            Conditions_DataGrid.CurrentCell = Conditions_DataGrid.Item(errSCol, i)
            GoTo CheckCutConditionBlangk_Err
        End If

        ' Work thickness is required only when the configuration enables thickness entry; on
        ' failure tab 0 is shown.
        If CFGFileData.Config.WorkThicknessSet Then
            If WorkThickness_Text.Text = "" Then
                errMsgStr = My.Resources.str1292

                MsgBox(errMsgStr)
                Tab_CutSetting.SelectedIndex = 0
                WorkThickness_Text.Focus()
                GoTo CheckCutConditionBlangk_Err
            End If
        End If

        ' Detail-tab items are checked only while that tab is enabled. Each item is checked only
        ' when its active flag in CondSet_DetealSettingActive is set and its checkbox is ticked,
        ' and failures switch to tab 1.
        If DetailSetting_TabEnable Then

            If CondSet_DetealSettingActive.StartPenPressCorrect_Active Then
                If StartPenPressCorrect_Check.Checked Then
                    If StartPenPressCorrect_Text.Text = "" Then
                        errMsgStr = My.Resources.str1293
                        MsgBox(errMsgStr)
                        Tab_CutSetting.SelectedIndex = 1
                        StartPenPressCorrect_Text.Focus()
                        GoTo CheckCutConditionBlangk_Err

                    End If
                End If
            End If

            If CondSet_DetealSettingActive.ArcCutSpeed_Active Then
                If ArcCutSpeed_Check.Checked Then
                    If ArcCutSpeed_Text.Text = "" Then
                        errMsgStr = My.Resources.str1407
                        MsgBox(errMsgStr)
                        Tab_CutSetting.SelectedIndex = 1
                        ArcCutSpeed_Text.Focus()
                        GoTo CheckCutConditionBlangk_Err
                    End If
                End If
            End If

            ' For minimum-diameter cutting the diameter, arc radius and tool are required, plus
            ' the unit when UnitSelect is on. The tool's own flags then decide which further
            ' fields are needed.
            If MinDiameter_Check.Checked And CondSet_DetealSettingActive.Mindiameter_Active Then
                If MinDiameter_Text.Text = "" Then
                    errMsgStr = My.Resources.str1206
                    MsgBox(errMsgStr)
                    Tab_CutSetting.SelectedIndex = 1
                    MinDiameter_Text.Focus()
                    GoTo CheckCutConditionBlangk_Err
                End If
                If MinArcRadius_Text.Text = "" Then
                    errMsgStr = My.Resources.str1207
                    MsgBox(errMsgStr)
                    Tab_CutSetting.SelectedIndex = 1
                    MinArcRadius_Text.Focus()
                    GoTo CheckCutConditionBlangk_Err
                End If

                If MinArcRadius_Text.Text = "" Then
                    errMsgStr = My.Resources.str1207
                    MsgBox(errMsgStr)
                    Tab_CutSetting.SelectedIndex = 1
                    MinArcRadius_Text.Focus()
                    GoTo CheckCutConditionBlangk_Err
                End If

                If CFGFileData.Tool.UnitSelect Then
                    If MinDiameterToolUnit_ComboBox.SelectedIndex = -1 Then
                        errMsgStr = My.Resources.str1301
                        MsgBox(errMsgStr)
                        Tab_CutSetting.SelectedIndex = 1
                        MinDiameterToolUnit_ComboBox.Focus()
                        GoTo CheckCutConditionBlangk_Err
                    End If
                End If
                If MinDiameterTool_ComboBox.Text = "" Then
                    errMsgStr = My.Resources.str1215
                    MsgBox(errMsgStr)
                    Tab_CutSetting.SelectedIndex = 1
                    MinDiameterTool_ComboBox.Focus()
                    GoTo CheckCutConditionBlangk_Err
                End If


                ' The tool's parameter set decides the extra required fields. A name found in the
                ' tool table uses that tool's data; otherwise, when tool numbers may be typed and
                ' the text is numeric, BaseToolParam is used. For example, a tool with PressSet
                ' True and SpeedSet True but BladeSet, ZPosSet and ZSpeedSet False requires only
                ' the press and speed boxes.
                idx = getToolDataIndexFromName(MinDiameterTool_ComboBox.Text)
                If idx <> -1 Then
                    strTemp = CFGFileData.Tool.ToolData(idx)
                Else
                    If CFGFileData.Tool.ToolNumberSelect And IsNumeric(MinDiameterTool_ComboBox.Text) Then
                        strTemp = CFGFileData.Tool.BaseToolParam
                    End If
                End If

                If strTemp.BladeSet Then
                    If MinDiameterBlade_Combo.Text = "" Then
                        errMsgStr = My.Resources.str1217
                        MsgBox(errMsgStr)
                        Tab_CutSetting.SelectedIndex = 1
                        MinDiameterBlade_Combo.Focus()
                        GoTo CheckCutConditionBlangk_Err

                    End If
                End If

                If strTemp.PressSet Then
                    If MinDiameterPress_Text.Text = "" Then
                        errMsgStr = My.Resources.str1211
                        MsgBox(errMsgStr)
                        Tab_CutSetting.SelectedIndex = 1
                        MinDiameterPress_Text.Focus()
                        GoTo CheckCutConditionBlangk_Err

                    End If
                End If

                If strTemp.ZPosSet Then
                    If MinDiameterZPos_Text.Text = "" Then
                        errMsgStr = My.Resources.str1302
                        MsgBox(errMsgStr)
                        Tab_CutSetting.SelectedIndex = 1
                        MinDiameterZPos_Text.Focus()
                        GoTo CheckCutConditionBlangk_Err

                    End If
                End If

                If strTemp.SpeedSet Then
                    If MinDiameterSpeed_Text.Text = "" Then
                        errMsgStr = My.Resources.str1212
                        MsgBox(errMsgStr)
                        Tab_CutSetting.SelectedIndex = 1
                        MinDiameterSpeed_Text.Focus()
                        GoTo CheckCutConditionBlangk_Err

                    End If
                End If

                If strTemp.ZSpeedSet Then
                    If MinDiameterZSpeed_Text.Text = "" Then
                        errMsgStr = My.Resources.str1303
                        MsgBox(errMsgStr)
                        Tab_CutSetting.SelectedIndex = 1
                        MinDiameterZSpeed_Text.Focus()
                        GoTo CheckCutConditionBlangk_Err
                    End If
                End If

            End If


            ' Circle cut count needs both the diameter threshold and the number of extra cuts.
            If CircleCutCount_Check.Checked And CondSet_DetealSettingActive.CircleCutCount_Active Then
                If CircleCutCountDiameter_Text.Text = "" Then
                    errMsgStr = My.Resources.str1294
                    MsgBox(errMsgStr)
                    Tab_CutSetting.SelectedIndex = 1
                    CircleCutCountDiameter_Text.Focus()
                    GoTo CheckCutConditionBlangk_Err
                End If
                If CircleCutCountPlusCutTimes_Text.Text = "" Then
                    errMsgStr = My.Resources.str1295
                    MsgBox(errMsgStr)
                    Tab_CutSetting.SelectedIndex = 1
                    CircleCutCountPlusCutTimes_Text.Focus()
                    GoTo CheckCutConditionBlangk_Err
                End If
            End If

            ' retv chooses whether the flute depth is given as a press amount or a Z position. It
            ' is True when tools are not picked by name, or when the base tool exists in the tool
            ' table and has no Z position setting. In that case FlutePress_Text is required;
            ' otherwise FluteZPos_Text is.
            If Flute_Check.Checked And CondSet_DetealSettingActive.Flute_Active Then

                If Not (CFGFileData.Tool.ToolNameSelect) Then
                    retv = True
                Else
                    If getToolDataIndexFromName(BaseTool_Combo.Text) <> -1 Then
                        idx = getToolDataIndexFromName(BaseTool_Combo.Text)
                        If Not (CFGFileData.Tool.ToolData(getToolDataIndexFromName(BaseTool_Combo.Text)).ZPosSet) Then
                            retv = True
                        End If
                    End If
                End If

                If retv Then
                    If FlutePress_Text.Text = "" Then
                        errMsgStr = My.Resources.str1410
                        MsgBox(errMsgStr)
                        Tab_CutSetting.SelectedIndex = 1
                        FlutePress_Text.Focus()
                        GoTo CheckCutConditionBlangk_Err
                    End If
                Else
                    If FluteZPos_Text.Text = "" Then
                        errMsgStr = My.Resources.str1411
                        MsgBox(errMsgStr)
                        Tab_CutSetting.SelectedIndex = 1
                        FluteZPos_Text.Focus()
                        GoTo CheckCutConditionBlangk_Err
                    End If
                End If

                ' Angle and speed are required for flute cutting in both the press and the
                ' Z-position case.
                If FluteDeg_Text.Text = "" Then
                    errMsgStr = My.Resources.str1412
                    MsgBox(errMsgStr)
                    Tab_CutSetting.SelectedIndex = 1
                    FluteDeg_Text.Focus()
                    GoTo CheckCutConditionBlangk_Err
                End If

                If FluteSpeed_Text.Text = "" Then
                    errMsgStr = My.Resources.str1412
                    MsgBox(errMsgStr)
                    Tab_CutSetting.SelectedIndex = 1
                    FluteSpeed_Text.Focus()
                    GoTo CheckCutConditionBlangk_Err
                End If

            End If
        End If

        ' Milling checks run only while the milling tab is enabled, and failures switch to tab 2.
        ' Joint settings need count, length and height; finish cut needs its offset; hatching
        ' needs its spacing.
        If Milling_TabEnable Then

            If MillingJointSet_Check.Checked Then
                If MillingJointNum_Text.Text = "" Then
                    errMsgStr = My.Resources.str1278
                    MsgBox(errMsgStr)
                    Tab_CutSetting.SelectedIndex = 2
                    MillingJointNum_Text.Focus()
                    GoTo CheckCutConditionBlangk_Err
                End If
                If MillingJointLong_Text.Text = "" Then
                    errMsgStr = My.Resources.str1279
                    MsgBox(errMsgStr)
                    Tab_CutSetting.SelectedIndex = 2
                    MillingJointLong_Text.Focus()
                    GoTo CheckCutConditionBlangk_Err
                End If
                If MillingJointHeight_Text.Text = "" Then
                    errMsgStr = My.Resources.str1280
                    MsgBox(errMsgStr)
                    Tab_CutSetting.SelectedIndex = 2
                    MillingJointHeight_Text.Focus()
                    GoTo CheckCutConditionBlangk_Err
                End If
            End If

            If MillingFinishCut_Check.Checked Then
                If MillingFinishOffset_Text.Text = "" Then
                    errMsgStr = My.Resources.str1376
                    MsgBox(errMsgStr)
                    Tab_CutSetting.SelectedIndex = 2
                    MillingFinishOffset_Text.Focus()
                    GoTo CheckCutConditionBlangk_Err
                End If
            End If

            If MillingHatching_Check.Checked Then
                If MillingHatchSpace_Text.Text = "" Then
                    errMsgStr = My.Resources.str1424
                    MsgBox(errMsgStr)
                    Tab_CutSetting.SelectedIndex = 2
                    MillingHatchSpace_Text.Focus()
                    GoTo CheckCutConditionBlangk_Err
                End If
            End If

        End If

        ' Every failure path jumps past this line, so True is reached only when no check failed.
        ret = True
CheckCutConditionBlangk_Err:
        CheckCutConditionBlangk = ret
    End Function

    ''' <summary>
    ''' Clicking a tool cell opens the tool selection dialog. The chosen name is written to the
    ''' grid, its tool ID goes into the matching grdJoken row, and the row's parameters are reset
    ''' for the new tool.
    ''' </summary>
    Private Sub Conditions_DataGrid_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Conditions_DataGrid.MouseDown
        Dim dataGrid As DataGridView = sender
        Dim hit As DataGridView.HitTestInfo = dataGrid.HitTest(e.X, e.Y)

        ' RowIndex is -1 for clicks on the column header or outside any row.
        If hit.RowIndex = -1 Then
            Exit Sub
        End If

        If hit.ColumnIndex = Tool_Column.Index Then

            Dim i As Short = hit.RowIndex
            ' A LightGray background is treated as a disabled cell here and in ReSetZPosParam, so
            ' no dialog opens for it.
            If Conditions_DataGrid.Item(Tool_Column.Index, i).Style.BackColor = Color.LightGray Then Exit Sub

            Dim unitID As Short
            If CFGFileData.Tool.UnitSelect Then
                unitID = getUnitIDFromName(Conditions_DataGrid.Item(Unit_Column.Index, i).Value)
                ' With unit selection on, a unit name that resolves to ID 0 ends the handler
                ' without opening the dialog; otherwise the dialog is limited to that unit.
                If unitID = 0 Then Exit Sub
                SelectToolDialog.SelectUnitID = unitID
            End If
            SelectToolDialog.ShowDialog()

            ' An empty SelectToolName means nothing was chosen; the dialog is disposed and the
            ' grid is left unchanged.
            If SelectToolDialog.SelectToolName = "" Then
                SelectToolDialog.Dispose()
                Exit Sub
            End If

            ' idx1 is the grdJoken row that backs grid row i. Without unit selection, the last
            ' grid row serves as an entry row: picking a tool there creates its grdJoken row and
            ' appends a fresh entry row below it. In every other case the existing mapping is
            ' used.
            Dim idx1 As Short
            If Not (CFGFileData.Tool.UnitSelect) Then
                If i = Conditions_DataGrid.Rows.Count - 1 Then
                    If Conditions_DataGrid_grdJokenIndexList.Count = 0 Then
                        ' With no mapped rows yet, the new grdJoken row goes just before its
                        ' current last row; for example, 10 rows gives insertion at index 9.
                        idx1 = grdJoken.Rows.Count - 1
                    Else
                        ' Otherwise the new grdJoken row goes right after the previous grid row's
                        ' mapped row; for example, with a list of {4, 5} and i = 2, idx1 = 6, the
                        ' list becomes {4, 5, 6} and OutputNum shows 3.
                        idx1 = Conditions_DataGrid_grdJokenIndexList(i - 1)
                        idx1 += 1
                    End If
                    grdJoken.Rows.Insert(idx1, "")
                    Conditions_DataGrid_grdJokenIndexList.Add(idx1)
                    ' The new grdJoken row is tagged with the current condition number lCondNo so
                    ' it belongs to this condition.
                    grdJoken.Item(grdJoken_CONDNO_Column.Index, idx1).Value = lCondNo
                    Conditions_DataGrid.Item(OutputNum_Column.Index, i).Value = Conditions_DataGrid_grdJokenIndexList.Count
                    Conditions_DataGrid.Rows.Add()
                    ' In the new entry row only the tool column is enabled; every other parameter
                    ' column stays disabled until a tool is chosen.
                    Conditions_DataGrid_SetEnable(Unit_Column.Index, i + 1, False)
                    Conditions_DataGrid_SetEnable(Tool_Column.Index, i + 1, True)
                    Conditions_DataGrid_SetEnable(Blade_Column.Index, i + 1, False)
                    Conditions_DataGrid_SetEnable(Press_Column.Index, i + 1, False)
                    Conditions_DataGrid_SetEnable(ZPos_Column.Index, i + 1, False)
                    Conditions_DataGrid_SetEnable(Speed_Column.Index, i + 1, False)
                    Conditions_DataGrid_SetEnable(CuttingCount_Column.Index, i + 1, False)
                    Conditions_DataGrid_SetEnable(UpDownCut_Column.Index, i + 1, False)
                    Conditions_DataGrid_SetEnable(Rpm_Column.Index, i + 1, False)
                    Conditions_DataGrid_SetEnable(ZSpeed_Column.Index, i + 1, False)
                    Conditions_DataGrid_SetEnable(VUncut_Column.Index, i + 1, False)
                    Conditions_DataGrid_SetEnable(VOffset_Column.Index, i + 1, False)
                Else
                    idx1 = Conditions_DataGrid_grdJokenIndexList(i)
                End If
            Else
                ' With unit selection on, no row is created here, so the clicked row must already
                ' have an entry in the index list.
                idx1 = Conditions_DataGrid_grdJokenIndexList(i)
            End If

            Conditions_DataGrid.Item(Tool_Column.Index, i).Value = SelectToolDialog.SelectToolName
            SelectToolDialog.Dispose()
            ' The tool ID is looked up from the name just written to the grid and stored in
            ' grdJoken. conditionParamReset_ToolChanged then resets row i for the new tool.
            grdJoken.Item(grdJoken_TOOLNO_Column.Index, idx1).Value = getToolIDFromName(Conditions_DataGrid.Item(Tool_Column.Index, i).Value)
            Call conditionParamReset_ToolChanged(i)
        End If

    End Sub


    '************************************************************************************
    '   機能      : カット条件名入力チェック
    '   引数      : setCutConditionName：設定されるカット条件名
    '   返り値    : True/False
    '               True ：正常終了
    '               False：カット条件名未設定、カット条件名入力エラー
    '   機能説明  : 設定されると思われるカット条件名の入力エラーチェックを行う
    '               ※カット条件名未設定、カット条件名入力エラーの場合、メッセージを表示
    '               カット条件名入力エラー
    '               1)設定されるカット条件名が無効：半角スペースのみ
    '               2)設定されるカット条件名が既に存在：grdCutConditionNameに登録されている
    '   備考      : 
    '************************************************************************************
    Public Function CheckCutConditionNameErr(ByVal setCutConditionName As String) As Boolean
        ' Returns True only when the name is non-empty, not just spaces, not already in
        ' grdCutConditionName, and not equal to str0811. A null or empty name returns False
        ' without a message; each other failure shows its own message first.
        Dim seekCnt As Integer

        '既定値
        CheckCutConditionNameErr = False

        '1.カット条件名が未入力
        If String.IsNullOrEmpty(setCutConditionName) Then
            Exit Function
        End If

        '2.設定されるカット条件名が半角スペースのみ
        If String.IsNullOrWhiteSpace(setCutConditionName) Then
            MsgBox(My.Resources.str1298)
            Exit Function
        End If

        '3.設定されるカット条件名が既に存在
        For seekCnt = 0 To grdCutConditionName.Rows.Count - 1
            '1行づつ比較
            If grdCutConditionName.Item(grdCutConditionName_CutConditionName_Column.Index, seekCnt).Value = setCutConditionName Then
                MsgBox(My.Resources.str1299)
                Exit Function
            End If
        Next seekCnt

        If setCutConditionName = My.Resources.str0811 Then
            MsgBox(My.Resources.str1352)
            Exit Function
        End If

        CheckCutConditionNameErr = True
    End Function

    '************************************************************************************
    '   機能      : 新規追加されるカットNo取得
    '   返り値    : 新規追加されるカットNo
    '   機能説明  : 新規追加されるカットNoを取得する
    '   備考      : 
    '************************************************************************************
    Public Function GetNewCutConditionID() As Short
        ' Returns the smallest positive ID not yet used in grdCutConditionName, or one more than
        ' the highest ID if 1 to the highest are all taken.
        Dim intCounter As Integer
        Dim listCutConditionID As New List(Of Short)
        Dim shrCutConditionID As Short

        '初期値設定
        GetNewCutConditionID = -1

        ' A grid with exactly one row returns 1 without reading any ID cell.
        If (grdCutConditionName.Rows.Count - 1) = 0 Then
            GetNewCutConditionID = 1

            Exit Function
        End If

        'grdCutConditionNameより、登録されているカットIDをワークに取得する
        listCutConditionID.Clear()
        For intCounter = 0 To grdCutConditionName.Rows.Count - 1
            ' Empty ID cells are skipped. Short.Parse throws if a non-empty cell is not a valid
            ' Short.
            If grdCutConditionName.Item(grdCutConditionName_CutConditionID_Column.Index, intCounter).Value IsNot Nothing Then
                shrCutConditionID = Short.Parse(grdCutConditionName.Item(grdCutConditionName_CutConditionID_Column.Index, intCounter).Value)
                listCutConditionID.Add(shrCutConditionID)
            End If
        Next intCounter

        '（←念のため）カットNo=0をクリア
        listCutConditionID.RemoveAll(
        Function(s As Short)
            Return s = 0
        End Function
        )

        '使用されていないカットIDを探す
        For shrCutConditionID = 1 To listCutConditionID.Max
            If Not (listCutConditionID.Contains(shrCutConditionID)) Then
                GetNewCutConditionID = shrCutConditionID
                Exit Function
            End If
        Next shrCutConditionID

        '使用されていないカットIDが無い時は登録されている中の最大数+1を取得する
        GetNewCutConditionID = listCutConditionID.Max + 1

    End Function

    '************************************************************************************
    '   機能      : 押込量・Z設定位置のファイルに格納する量を　ビュー上の量を算出する。
    '   引数      : SaveParam : [OUT]Z位置  FP3000に送信する値
    '               ViewParam : [IN] ビュー上に表示されているz位置
    '               WorkThickness : [IN]板厚
    '   返り値    : 
    '   機能説明  : ビュー上で表示しているz位置よりファイルに保存する量を取得
    '        ビュー上で表示しているz位置はZ設定位置+板厚
    '   備考      : 
    '************************************************************************************
    Public Sub GetZPosSaveParamFromZPosViewParam(ByRef SaveParam As Single, ByVal ViewParam As Single, ByVal WorkThickness As Single)

        ' Method 0 stores the displayed value as is. Method 1 subtracts the thickness and rounds
        ' to two decimals with CInt, which rounds halves to even; for example, view 5.237 and
        ' thickness 2 give 3.237, then 323.7, then 324, so 3.24 is stored. For any other method
        ' SaveParam is not assigned, so the caller's value stays.
        If INIFileData.Plotter.ZPosSetMethod = 0 Then
            'Z位置設定がキーエージスの時
            SaveParam = ViewParam

        ElseIf INIFileData.Plotter.ZPosSetMethod = 1 Then
            'Z位置設定が　表示値の時はZ位置設定値にマイナス板厚セット
            SaveParam = ViewParam - WorkThickness

            '位置データは小数点3位を四捨五入
            SaveParam = CInt(SaveParam * 100) / 100

        End If

    End Sub

    '************************************************************************************
    '   機能      : ビュー上の量より押込量・Z設定位置のファイルに格納する量を算出する。
    '   引数      : ViewParam : [OUT]ビュー上のZ位置
    '               SaveParam : [IN]Z位置  FP3000に送信する値
    '               WorkThickness : [IN]板厚
    '   返り値    : 
    '   機能説明  : ビュー上で表示しているz位置よりファイルに保存する量を取得
    '        ビュー上で表示しているz位置はZ設定位置+板厚
    '   備考      : 
    '************************************************************************************
    Public Sub GetZPosViewParamFromZPosSaveParam(ByRef ViewParam As Single, ByVal SaveParam As Single, ByVal WorkThickness As Single)

        ' This is the inverse of GetZPosSaveParamFromZPosViewParam: method 1 adds the thickness
        ' back and rounds to two decimals the same way. For example, stored 3.24 with thickness 2
        ' displays 5.24, and method 0 passes the value through.
        If INIFileData.Plotter.ZPosSetMethod = 0 Then
            'Z位置設定がキーエージスの時
            ViewParam = SaveParam

        ElseIf INIFileData.Plotter.ZPosSetMethod = 1 Then
            'Z位置設定が　表示値の時はZ位置設定値にマイナス板厚セット
            ViewParam = SaveParam + WorkThickness

            '位置データは小数点3位を四捨五入
            ViewParam = CInt(ViewParam * 100) / 100

        End If

    End Sub

    ''' <summary>
    ''' Recomputes the stored Z position (grdJoken CUTDOWN) for every mapped grid row from the
    ''' displayed grid value and the given thickness. For example, under method 1 a displayed "5.5"
    ''' with thickness 1.2 stores 4.3.
    ''' </summary>
    Private Sub ReSetZPosParam(ByVal WorkThickness As Single)
        Dim idx As Short
        Dim TargetRow As Short
        Dim ZPosViewParam As Single
        Dim ZPosSaveParam As Single
        Dim i As Short
        ' The loop runs over the index-list count and reads grid row i for list entry i, so grid
        ' rows and list entries must stay in the same order.
        For i = 0 To Conditions_DataGrid_grdJokenIndexList.Count - 1

            ' Rows whose Z position cell is disabled (LightGray) keep their stored value.
            If Conditions_DataGrid.Item(ZPos_Column.Index, i).Style.BackColor = Color.LightGray Then
                Continue For
            End If

            ' Val reads the leading numeric part of the cell text, so text that does not start
            ' with a number becomes 0.
            ZPosViewParam = CSng(Val(Conditions_DataGrid.Item(ZPos_Column.Index, i).Value))

            Call GetZPosSaveParamFromZPosViewParam(ZPosSaveParam, ZPosViewParam, WorkThickness)

            TargetRow = Conditions_DataGrid_grdJokenIndexList(i)

            grdJoken.Item(grdJoken_CUTDOWN_Column.Index, TargetRow).Value = ZPosSaveParam
        Next i
    End Sub

    Private Sub VCutFoldWText_MouseDown(sender As Object, e As MouseEventArgs) Handles VCutFoldW_Text.MouseDown

    End Sub

    Private Sub VCutZUncutDouble_MouseDown(sender As Object, e As MouseEventArgs) Handles VCutZUncutDouble_Text.MouseDown

    End Sub

    Private Sub CircleThetaCorrectSitaHead3Text6_MouseDown(sender As Object, e As MouseEventArgs) Handles CircleThetaCorrectSitaHead3Text6.MouseDown

    End Sub

    Private Sub CircleThetaCorrectSitaHead2Text6_MouseDown(sender As Object, e As MouseEventArgs) Handles CircleThetaCorrectSitaHead2Text6.MouseDown

    End Sub

    Private Sub CircleThetaCorrectSitaHead1Text6_MouseDown(sender As Object, e As MouseEventArgs) Handles CircleThetaCorrectSitaHead1Text6.MouseDown

    End Sub

    Private Sub VCutFoldWSingle_Label_Click(sender As Object, e As EventArgs) Handles VCutFoldWSingle_Label.Click

    End Sub

    Private Sub CircleThetaCorrect_Check_CheckedChanged(sender As Object, e As EventArgs) Handles CircleThetaCorrect_Check.CheckedChanged

    End Sub

    Private Sub ArcCutSpeed_Check_CheckedChanged(sender As Object, e As EventArgs) Handles ArcCutSpeed_Check.CheckedChanged

    End Sub

    Private Sub Cond_Del_Button_Click(sender As Object, e As EventArgs) Handles Cond_Del_Button.Click
        Conditions_DataGrid_Delet()


    End Sub

    Private Sub Flute_CheckStateChanged(sender As Object, e As EventArgs) Handles Flute_Check.CheckStateChanged
        Dim param As Short
        ' FindCondSetID returns -1 when lCondNo has no grdCondSet row; then neither the controls'
        ' enabled state nor the flag is changed.
        Dim targetIndex As Short = FindCondSetID(lCondNo)
        If targetIndex = -1 Then
            Exit Sub
        End If

        ' The flute parameter controls are enabled to match the check state before the flag is
        ' saved.
        Flute_ParamEnabledSet(Flute_Check.CheckState)

        If Flute_Check.Checked Then
            param = 1
        Else
            param = 0
        End If

        ' The flag is stored as 1 when checked and 0 when unchecked in the row of the current
        ' condition.
        grdCondSet.Item(grdCondSet_FluteFlag_Column.Index, targetIndex).Value = param
    End Sub
End Class

' Builds the edge-recognition command for the plotter, and checks before output that every cutting
' condition used by the drawing's layers can be served by the configured tools and by the tools
' the machine reports. Tools can be looked up by displayed name, by resource ID or by SPID; each
' lookup searches CFGFileData.Tool.ToolData and gives -1 when nothing matches, and the tool-type
' checks are built on those lookups. CheckConditionBeforeOutput picks its checks from the
' output-mode flags. It reads the loaded tools through GetMachineToolData_Command or GetLANSTAT,
' then walks layerTableData against the CondSet.grdJoken rows. Set_CondSet_DetealSettingActive
' switches detail settings on or off per tool type, and setCommentCondition fills the shared
' current-condition structures with fixed values for comment output.
Option Strict Off
Option Explicit On
Imports Project1.debug_m
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Windows.Forms.Application
Imports System.IO.Ports
Imports System.Data.OleDb


Partial Module PlotModule

    '==============================================================================
    ' グローバル変数
    '==============================================================================

    '==============================================================================
    ' 関数定義
    '==============================================================================
    ' ＥｓＣｏｍＢｕｆ 2006.04.19
    Public Structure COMMTIMEOUTS
        ''' <summary>
        ''' The five Integer fields match the order and 32-bit width of the Win32 COMMTIMEOUTS
        ''' serial-port structure, whose values are in milliseconds.
        ''' </summary>
        Dim ReadIntervalTimeout As Integer
        Dim ReadTotalTimeoutMultiplier As Integer
        Dim ReadTotalTimeoutConstant As Integer
        Dim WriteTotalTimeoutMultiplier As Integer
        Dim WriteTotalTimeoutConstant As Integer
    End Structure
    ' コマンドの追加　コマンド実行中にコマンドキャンセルされる問題対応
    '  JCS266P3、YCVM23に関する事項
    Public Sub JJCommandAdd()
        ' strIndentity receives the "%"-separated pieces of the command template; 21 slots are
        ' reserved before GetToken fills it and reports the number of pieces in cnt.
        Dim strIndentity() As String
        Dim cnt As Short
        Dim nn As Short
        ReDim strIndentity(20)
        '原点位置が変わる設定に対応
        Call GetToken(CFGFileData.Command.EDGERECOGNITION, "%", strIndentity, cnt)
        ' The first piece is copied verbatim and restarts the shared EsComBuf, so nothing from an
        ' earlier command stays in the buffer.
        EsComBuf = strIndentity(0)
        ' Each later piece must begin with a three-letter code. The code is replaced by a computed
        ' value and the rest of the piece is appended at the bottom of the loop. A piece with an
        ' unknown code still loses its first three characters.
        For nn = 1 To cnt - 1
            Select Case Left(strIndentity(nn), 3)
                Case "POS"
                    ' Edge位置決め
                    If CFGFileData.Config.Origin = 0 Then
                        ' Left Bottom
                        If INIFileData.OutputSetting.EdgeCorner = 0 Then
                            EsComBuf = EsComBuf & "1"
                        ElseIf INIFileData.OutputSetting.EdgeCorner = 2 Then
                            EsComBuf = EsComBuf & "2"
                        ElseIf INIFileData.OutputSetting.EdgeCorner = 1 Then
                            EsComBuf = EsComBuf & "3"
                        ElseIf INIFileData.OutputSetting.EdgeCorner = 3 Then
                            EsComBuf = EsComBuf & "4"
                        End If
                    ElseIf CFGFileData.Config.Origin = 1 Then
                        ' Left Top
                        If INIFileData.OutputSetting.EdgeCorner = 1 Then
                            EsComBuf = EsComBuf & "1"
                        ElseIf INIFileData.OutputSetting.EdgeCorner = 0 Then
                            EsComBuf = EsComBuf & "2"
                        ElseIf INIFileData.OutputSetting.EdgeCorner = 3 Then
                            EsComBuf = EsComBuf & "3"
                        ElseIf INIFileData.OutputSetting.EdgeCorner = 2 Then
                            EsComBuf = EsComBuf & "4"
                        End If
                    End If
                Case "WAY"
                    ' Edge走査方向
                    If INIFileData.OutputSetting.EdgeWay = 0 Then
                        EsComBuf = EsComBuf & "1"
                    ElseIf INIFileData.OutputSetting.EdgeWay = 2 Then
                        EsComBuf = EsComBuf & "2"
                    ElseIf INIFileData.OutputSetting.EdgeWay = 1 Then
                        EsComBuf = EsComBuf & "3"
                    ElseIf INIFileData.OutputSetting.EdgeWay = 3 Then
                        EsComBuf = EsComBuf & "4"
                    End If
                Case "WKH"
                    ' Edge作業幅
                    Dim w As Single
                    Const defMaxW As Single = 400      ' 調整
                    Const defMinW As Single = 60      ' 調整
                    Const defW As Single = 30
                    ' The work width is the layer plot-area width less a 30 margin, clamped to
                    ' 60..400. It is then scaled by ErMultiple and rounded to one decimal. For
                    ' example, an area 500 wide gives 470, clamped to 400; a width of 123.46 with
                    ' ErMultiple 1 becomes CInt(1234.6)=1235, which divided by 10 is 123.5.
                    w = plotAreaByLayer.rectRight - plotAreaByLayer.rectLeft - defW
                    If w > defMaxW Then
                        w = defMaxW
                    ElseIf w < defMinW Then
                        w = defMinW
                    End If
                    'Open Unit & TomboSet!器具座標値　（Change to Plotter User Unit .1mm units）
                    EsComBuf = EsComBuf & CStr(CInt(w * ErMultiple * 10) / 10)

                Case "WKV"

                    ' Edge作業長
                    Dim L As Single
                    Const LdefMaxL As Single = 300     ' 調整
                    Const defMinL As Single = 50      ' 調整
                    Const defL As Single = 25
                    ' The work length is the plot area's Top minus Bottom less 25, clamped to
                    ' 50..300, then scaled and rounded like the width. For example, a height of
                    ' 200 gives 175, which is in range and is sent as 175 when ErMultiple is 1; a
                    ' height of 60 gives 35, which is raised to 50.
                    L = plotAreaByLayer.Top - plotAreaByLayer.Bottom - defL
                    If L > LdefMaxL Then
                        L = LdefMaxL
                    ElseIf L < defMinL Then
                        L = defMinL
                    End If
                    'Open Unit & TomboSet!器具座標値　（Change to Plotter User Unit .1mm units）
                    EsComBuf = EsComBuf & CStr(CInt(L * ErMultiple * 10) / 10)

            End Select
            ' Appends whatever follows the three-letter code, so a piece "POSxy" contributes the
            ' corner digit followed by "xy".
            EsComBuf = EsComBuf & Right(strIndentity(nn), Len(strIndentity(nn)) - 3)
        Next
        ' The finished string goes to PlotCtrl only after every piece has been processed; the
        ' result of PlotCtrl is not checked here.
        Call PlotCtrl(EsComBuf)
    End Sub

#Region "カッティングデータシステム"

    ' ｶｯﾃｨﾝｸﾞ用データを取得の為の関数
    '-----------------------------------------------------------------------------
    '   機能：工具名がバーチカルカット用の工具の名前であるかのチェック
    '   戻値：True:バーチカルカット用である／False:バーチカルカット用でない
    '   備考：
    '-----------------------------------------------------------------------------
    Public Function IsVCutToolName(ByVal ToolName As String) As Boolean
        ' Finds the tool through getToolDataIndexFromName. It is False for an empty or unknown
        ' name and whenever that lookup declines to search (numeric names, or ToolNameSelect off);
        ' otherwise it is the matched tool's TypeVCut flag.
        Dim WKS As Short
        IsVCutToolName = False
        If ToolName = "" Then
            Exit Function
        End If
        WKS = getToolDataIndexFromName(ToolName)
        If WKS = -1 Then
            Exit Function
        End If
        IsVCutToolName = CFGFileData.Tool.ToolData(WKS).TypeVCut
    End Function
    '-----------------------------------------------------------------------------
    '   機能：工具名がバーチカルカット用の工具の名前であるかのチェック
    '   戻値：True:バーチカルカット用である／False:バーチカルカット用でない
    '   備考：
    '-----------------------------------------------------------------------------
    Public Function IsVCutToolResID(ByVal resID As Short) As Boolean
        ' Finds the tool by its Name resource ID through getToolIndexFromResID, so it does not
        ' depend on ToolNameSelect; resID 0 or an ID absent from the table gives False.
        Dim WKS As Short
        IsVCutToolResID = False
        WKS = getToolIndexFromResID(resID)
        If WKS = -1 Then
            Exit Function
        End If
        IsVCutToolResID = CFGFileData.Tool.ToolData(WKS).TypeVCut
    End Function
    '-----------------------------------------------------------------------------
    '   機能：工具名がフライス用の工具の名前であるかのチェック
    '   戻値：True:フライス用である／False:フライス用でない
    '   備考：
    '-----------------------------------------------------------------------------
    Public Function IsMillingToolName(ByVal ToolName As String) As Boolean
        ' Same lookup and the same False cases as IsVCutToolName, but returns the matched tool's
        ' TypeMilling flag.
        Dim WKS As Short
        IsMillingToolName = False
        If ToolName = "" Then
            Exit Function
        End If
        WKS = getToolDataIndexFromName(ToolName)
        If WKS = -1 Then
            Exit Function
        End If
        IsMillingToolName = CFGFileData.Tool.ToolData(WKS).TypeMilling
    End Function
    '-----------------------------------------------------------------------------
    '   機能：工具名がフライス用の工具の名前であるかのチェック
    '   戻値：True:フライス用である／False:フライス用でない
    '   備考：
    '-----------------------------------------------------------------------------
    Public Function IsMillingToolResID(ByVal resID As Short) As Boolean
        ' Same lookup as IsVCutToolResID, returning TypeMilling instead of TypeVCut.
        Dim WKS As Short
        IsMillingToolResID = False
        WKS = getToolIndexFromResID(resID)
        If WKS = -1 Then
            Exit Function
        End If
        IsMillingToolResID = CFGFileData.Tool.ToolData(WKS).TypeMilling
    End Function
    '-----------------------------------------------------------------------------
    '   機能：
    '   戻り：
    '   備考：
    '-----------------------------------------------------------------------------
    Public Function getToolDataIndexFromName(ByVal toolName As String) As Short
        ' Compares the name with the resource text of each tool's Name ID, and the first match
        ' wins; the result stays -1 when no entry matches.
        getToolDataIndexFromName = -1
        If toolName = "" Then
            Exit Function
        End If
        ' Numeric strings are rejected before any search, so a name such as "3" never matches even
        ' if some resource text equals it.
        If IsNumeric(toolName) = True Then
            Exit Function
        End If
        ' Lookup by name applies only when the configuration selects tools by name.
        If CFGFileData.Tool.ToolNameSelect = False Then
            Exit Function
        End If
        Dim kk As Integer
        For kk = 0 To CFGFileData.Tool.NumberOfTool - 1
            If toolName = GetStrResID(CFGFileData.Tool.ToolData(kk).Name) Then
                getToolDataIndexFromName = kk
                Exit For
            End If
        Next kk
    End Function
    '-----------------------------------------------------------------------------
    '   機能：
    '   戻り：
    '   備考：
    '-----------------------------------------------------------------------------
    Public Function getToolSPFromResID(ByVal resID As Short) As Short
        ' Returns the SPID of the first entry whose Name equals resID. When none matches, an ID no
        ' larger than MaxToolNo counts as its own SPID: with MaxToolNo 10, resID 5 returns 5 and
        ' resID 12 returns -1. resID 0 always gives -1.
        getToolSPFromResID = -1
        If resID = 0 Then
            Exit Function
        End If
        Dim i As Short
        For i = 0 To CFGFileData.Tool.NumberOfTool - 1
            If CFGFileData.Tool.ToolData(i).Name = resID Then
                getToolSPFromResID = CFGFileData.Tool.ToolData(i).SPID
                Exit Function
            End If
        Next i
        If resID <= CFGFileData.Tool.MaxToolNo Then
            getToolSPFromResID = resID
        End If
    End Function
    '-----------------------------------------------------------------------------
    '   機能：
    '   戻り：
    '   備考：
    '-----------------------------------------------------------------------------
    Private Function getToolIndexFromResID(ByVal resID As Short) As Short
        ' Returns the ToolData index whose Name equals resID, or -1 when resID is 0 or no entry
        ' matches; unlike getToolSPFromResID, IDs within MaxToolNo get no fallback.
        getToolIndexFromResID = -1
        If resID = 0 Then
            Exit Function
        End If
        Dim i As Short
        For i = 0 To CFGFileData.Tool.NumberOfTool - 1
            If CFGFileData.Tool.ToolData(i).Name = resID Then
                getToolIndexFromResID = i
                Exit Function
            End If
        Next i
        If resID <= CFGFileData.Tool.MaxToolNo Then
            getToolIndexFromResID = -1
        End If
    End Function
    '-----------------------------------------------------------------------------
    '   機能：
    '   戻り：
    '   備考：
    '-----------------------------------------------------------------------------
    Private Function CheckConditionBeforeOutput(ByRef errMsg As String) As Short
        ' Return codes: 1 when all checks pass; -1 for a configuration error, with errMsg set; 0
        ' when no unit holds the tool whose Name ID is 9001, also with errMsg; -2 when talking to
        ' the machine fails or the user cancels a missing-tool warning.
        Dim tmpStrIndentity As String
        Dim intCnt As Short
        Dim strIndentity(20) As String
        Dim pp As Short
        Dim nn As Short

        ' The four flags choose which checks run. The defaults fit real output: condition checks,
        ' blade checks and the LAN tool check, but no unit-tool check.
        Dim IsSelect_GetMachineToolData As Boolean = True
        Dim IsSelect_SetTool As Boolean = True
        Dim IsSelect_GetUnitToolData As Boolean = False
        Dim IsSelect_LAN_Ready As Boolean = True
        ' Preview, file and trace outputs never use the LAN tool check, and with all pens they
        ' also skip the blade check. Real output with all pens replaces the blade and LAN checks
        ' with the unit-tool check.
        If MakeCutPreviewCommand Or EfFile Or TraceOutputMode Then
            If EfAllPen Then
                IsSelect_GetMachineToolData = True
                IsSelect_SetTool = False
                IsSelect_GetUnitToolData = False
                IsSelect_LAN_Ready = False
            Else
                IsSelect_GetMachineToolData = True
                IsSelect_SetTool = True
                IsSelect_GetUnitToolData = False
                IsSelect_LAN_Ready = False
            End If
        Else
            If EfAllPen Then
                IsSelect_GetMachineToolData = True
                IsSelect_SetTool = False
                IsSelect_GetUnitToolData = True
                IsSelect_LAN_Ready = False
            End If
        End If

        Dim ct As Short
        Dim cameraCondEnable As Boolean
        ' The machine is queried only when tool-info retrieval is enabled and the port is LAN;
        ' otherwise both query-based checks are dropped, whatever the mode chose.
        If CFGFileData.Config.ToolInfoGet = 0 Then
            IsSelect_GetUnitToolData = False
            IsSelect_LAN_Ready = False
        ElseIf INIFileData.Communication.PortType <> "LAN" Then
            IsSelect_GetUnitToolData = False
            IsSelect_LAN_Ready = False
        End If

        Dim nowTool() As Short
        Dim nowUnit() As Short
        Dim condIndex As Short
        Dim condJkn As debug_m.LayerTable
        Dim CurrentToolName As String
        Dim toolIndex As Short
        Dim unitIndex As Short
        Dim layCondID As Short
        Dim jkn As Short
        Dim jkn_tool As M_main.StrTool
        Dim jkn_unitIndex As Short
        Dim jkn_toolIndex As Short
        Dim currentToolID As Short
        Dim announce As String
        Dim PenToolID As Short
        Dim PenToolindex As Short
        Dim UnitKindIndex As Short
        Dim FreeUnitFlag As Boolean
        Dim UsedTool As List(Of List(Of Short))
        Dim DummyUSedTool As List(Of Short)
        Dim findPen As Boolean
        Dim CO1 As Short
        Dim CO2 As Short
        Dim msg As String
        Dim FTnocount As Short

        ' The loaded tools end up in nowTool as one ToolData index per unit, with -1 where no tool
        ' matches.
        If IsSelect_GetUnitToolData Or IsSelect_LAN_Ready Then
            If CFGFileData.Config.ToolInfoGet = 2 Then
                ' Mode 2 asks with the TOOLGET command. The reply is split on commas; token 0 is
                ' skipped, tokens 1..NumberOfUnit hold SPIDs in unit order, and the next token is
                ' the camera state, where 0 means off.
                If GetMachineToolData_Command(tmpStrIndentity) = False Then
                    CheckConditionBeforeOutput = -2
                    Exit Function
                End If
                Call GetToken(tmpStrIndentity, ",", strIndentity, intCnt)

                ReDim nowTool(CFGFileData.Tool.NumberOfUnit - 1)
                ct = 1
                For nn = 0 To CFGFileData.Tool.NumberOfUnit - 1
                    pp = CondSet.getToolDataIndexFromSPID(Short.Parse(strIndentity(ct)))
                    nowTool(nn) = pp
                    ct += 1
                Next nn
                If CFGFileData.Config.CameraOption = True Then
                    If Short.Parse(strIndentity(ct)) = 0 Then
                        cameraCondEnable = False
                    Else
                        cameraCondEnable = True
                    End If
                End If
            End If
            ' These three status error flags are set to True before the LAN status query runs.
            StatusPortOpenErrFlag = True
            StatusGetErrFlag = True
            StatusGetEtcErrFlag = True
            ' Status is fetched when the unit kinds or the tool info come from status; a failed
            ' fetch returns -2.
            If CFGFileData.Config.UnitKindGet = 1 Or CFGFileData.Config.ToolInfoGet = 1 Then
                If GetLANSTAT() = False Then
                    CheckConditionBeforeOutput = -2
                    Exit Function
                End If
            End If
            ' Mode 1 takes the tool IDs and the camera state from staData, which GetLANSTAT fills,
            ' and maps each tool ID to a ToolData index.
            If CFGFileData.Config.ToolInfoGet = 1 Then
                ReDim nowTool(CFGFileData.Tool.NumberOfUnit - 1)
                ct = 0
                For nn = 0 To CFGFileData.Tool.NumberOfUnit - 1
                    pp = CondSet.getToolDataIndexFromStatusToolID(staData.StTool(ct))
                    nowTool(nn) = pp
                    ct += 1
                Next nn
                If CFGFileData.Config.CameraOption = True Then
                    If staData.CameraCond = True Then
                        cameraCondEnable = True
                    Else
                        cameraCondEnable = False
                    End If
                End If
            End If
            ' 単位種別の取得処理
            If CFGFileData.Config.UnitKindGet = 1 Then
                ' Unit kinds are copied per unit for the SelectTool check further down; nowUnit
                ' stays unallocated when UnitKindGet is not 1.
                ReDim nowUnit(CFGFileData.Tool.NumberOfUnit - 1)
                For nn = 0 To CFGFileData.Tool.NumberOfUnit - 1
                    nowUnit(nn) = staData.StUnit(nn)
                Next nn
            End If

            '///////////////////////////////////////////////////////////////////////////////
            ' 定規線の設定なしの場合は定規線を選択しての場合はＯＫ　２０１４．０７．０２
            If jele3(Eizumenid).TomboInfoStruct.Tomboflag Then
                ' cameraCondEnable starts False and is set only when CameraOption is on. A drawing
                ' with both Tomboflag and FreeTomboflag set is therefore refused with str1319
                ' unless the machine reports the camera as on.
                If jele3(Eizumenid).TomboInfoStruct.FreeTomboflag = True Then
                    If cameraCondEnable = False Then
                        errMsg = My.Resources.str1319
                        CheckConditionBeforeOutput = -1
                        Exit Function
                    End If
                End If
            End If

            ' INI File EDGE カッティングの場合はＯＫ　2016.1.15
            If INIFileData.OutputSetting.EdgeFlag = True Then
                ' Edge cutting enabled in the INI needs the same camera state, failing with the
                ' same message.
                If cameraCondEnable = False Then
                    errMsg = My.Resources.str1319
                    CheckConditionBeforeOutput = -1
                    Exit Function
                End If
            End If
        End If
        ' Unit in Tool Info

        '////////////////////////////////////////////////////////////////////////////////

        FreeUnitFlag = False
        ' UsedTool is a NumberOfUnit × NumberOfTool grid of 0/1 marks for the tools the conditions
        ' need. Each row is a new list copied from DummyUSedTool, so clearing the template for the
        ' next row does not empty rows already added.
        UsedTool = New List(Of List(Of Short))
        DummyUSedTool = New List(Of Short)
        UsedTool.Clear()
        For CO1 = 0 To CFGFileData.Tool.NumberOfUnit - 1
            DummyUSedTool.Clear()
            For CO2 = 0 To CFGFileData.Tool.NumberOfTool - 1
                DummyUSedTool.Add(0)
            Next CO2
            UsedTool.Add(New List(Of Short)(DummyUSedTool))
        Next CO1

        If IsSelect_GetUnitToolData Then
            ' Looks for a unit holding the tool whose Name ID is 9001. Exit For leaves CO1 below
            ' nowTool.Length, so CO1 equal to the length means no unit has that tool, and output
            ' is cancelled with 0.
            For CO1 = 0 To UBound(nowTool)
                If nowTool(CO1) <> -1 Then
                    If CFGFileData.Tool.ToolData(nowTool(CO1)).Name = 9001 Then
                        Exit For
                    End If
                End If
            Next CO1
            If CO1 = nowTool.Length Then
                errMsg = My.Resources.str1312
                errMsg = errMsg.Replace("_ToolName", My.Resources.str9001)
                CheckConditionBeforeOutput = 0                                 ' cancel
                Exit Function
            End If
        End If

        ' Only layers set to output are checked, and condition IDs -1 and -2 are skipped;
        ' condition 0 means no condition was set.
        For layCondID = 0 To layerTableData(Eizumenid).Count - 1
            condJkn = layerTableData(Eizumenid).Item(layCondID)
            If condJkn.output = False Then Continue For
            condIndex = condJkn.conditionID
            If condIndex = -1 Then Continue For
            If condIndex = -2 Then Continue For

            ' The FindJoken result is used as the first CondSet.grdJoken row of condIndex, and -1
            ' is treated as an unknown condition below.
            unitIndex = FindJoken(condIndex)  '2021.05.17

            If IsSelect_GetMachineToolData Then

                ' With the machine-data check on, a layer whose condition is 0 fails with str1308.
                If condIndex = 0 Then
                    ' 条件設定なし
                    errMsg = My.Resources.str1308
                    CheckConditionBeforeOutput = -1
                    Exit Function
                End If
            End If
            If IsSelect_GetMachineToolData Or IsSelect_SetTool Then
                ' An unknown condition stops the check with str1309, followed by str1313 with the
                ' condition name put in place of "_CondName".
                If unitIndex = -1 Then
                    If condIndex <> -2 Then
                        ' Unknown 条件ID
                        announce = My.Resources.str1313
                        CurrentToolName = CondSet.getCutConditionNameFromID(condIndex)
                        announce = announce.Replace("_CondName", CurrentToolName)
                        errMsg = My.Resources.str1309 & ControlChars.NewLine & announce
                        CheckConditionBeforeOutput = -1
                        Exit Function
                    End If
                End If
            End If
            ' The rows of one condition are expected to be contiguous, so the scan stops at the
            ' first row with a different condition number.
            For jkn = unitIndex To CondSet.grdJoken.Rows.Count - 1
                If condIndex <> CondSet.grdJoken(CondSet.grdJoken_CONDNO_Column.Index, jkn).Value Then
                    Exit For
                End If
                If IsSelect_SetTool Then
                    ' An unknown tool ID falls back to BaseToolParam, so its BladeSet flag comes
                    ' from the base parameters.
                    currentToolID = CondSet.grdJoken(CondSet.grdJoken_TOOLNO_Column.Index, jkn).Value
                    toolIndex = getToolIndexFromResID(currentToolID)
                    If toolIndex = -1 Then
                        jkn_tool = CFGFileData.Tool.BaseToolParam
                    Else
                        jkn_tool = CFGFileData.Tool.ToolData(toolIndex)
                    End If
                    If jkn_tool.BladeSet = True Then
                        ' Select Blade ID 
                        PenToolID = CondSet.grdJoken(CondSet.grdJoken_CUTTERNO_Column.Index, jkn).Value
                        ' A tool that needs a blade must name a blade found in the pen grid;
                        ' otherwise str1310 is returned with the condition name.
                        If CondSet.getgrdPENIndexFromBladeID(PenToolID) <> -1 Then
                            ' OK
                        Else
                            announce = My.Resources.str1313
                            CurrentToolName = CondSet.getCutConditionNameFromID(condIndex)
                            announce = announce.Replace("_CondName", CurrentToolName)
                            errMsg = My.Resources.str1310 & ControlChars.NewLine & announce
                            CheckConditionBeforeOutput = -1
                            Exit Function
                        End If
                    End If
                End If
                If IsSelect_LAN_Ready Then
                    ' unitIndex is reused here and now holds the grid's 1-based UNIT value, not
                    ' the FindJoken row.
                    unitIndex = CondSet.grdJoken(CondSet.grdJoken_UNIT_Column.Index, jkn).Value
                    currentToolID = CondSet.grdJoken(CondSet.grdJoken_TOOLNO_Column.Index, jkn).Value
                    ' Without unit selection, every needed tool is marked in row 0. With unit
                    ' selection, the unit number may not exceed NumberOfUnit and the mark goes in
                    ' row unit−1; for example, unit 2 marks UsedTool(1). Unknown tool IDs fail
                    ' with str1308 in both cases.
                    If CFGFileData.Tool.UnitSelect = False Then
                        toolIndex = getToolIndexFromResID(currentToolID)
                        If toolIndex = -1 Then
                            errMsg = My.Resources.str1308
                            CheckConditionBeforeOutput = -1
                            Exit Function
                        End If
                        UsedTool(0)(toolIndex) = 1
                    Else
                        FreeUnitFlag = False
                        If unitIndex > CFGFileData.Tool.NumberOfUnit Then
                            announce = My.Resources.str1313
                            CurrentToolName = CondSet.getCutConditionNameFromID(condIndex)
                            announce = announce.Replace("_CondName", CurrentToolName)
                            errMsg = My.Resources.str1311 & ControlChars.NewLine & announce
                            CheckConditionBeforeOutput = -1
                            Exit Function
                        End If
                        toolIndex = getToolIndexFromResID(currentToolID)
                        If toolIndex = -1 Then
                            errMsg = My.Resources.str1308
                            CheckConditionBeforeOutput = -1
                            Exit Function
                        End If
                        jkn_unitIndex = unitIndex - 1
                        UsedTool(jkn_unitIndex)(toolIndex) = 1
                    End If
                End If
            Next jkn
        Next layCondID
        ' Each marked tool is compared with what the machine reports. Without unit selection, any
        ' unit whose tool has the same SPID is enough. With unit selection, the named unit must
        ' hold a tool with the same SPID and, when unit kinds are read, its kind must allow this
        ' tool.
        If IsSelect_LAN_Ready Then
            For jkn_unitIndex = 0 To CFGFileData.Tool.NumberOfUnit - 1
                For jkn_toolIndex = 0 To CFGFileData.Tool.NumberOfTool - 1
                    findPen = False
                    If UsedTool(jkn_unitIndex)(jkn_toolIndex) <> 0 Then
                        unitIndex = jkn_unitIndex
                        toolIndex = jkn_toolIndex
                        ' Unit in tool information
                        If CFGFileData.Tool.UnitSelect = 0 Then
                            For FTnocount = 0 To nowTool.Length - 1
                                If nowTool(FTnocount) <> -1 Then
                                    If CFGFileData.Tool.ToolData(toolIndex).SPID = CFGFileData.Tool.ToolData(nowTool(FTnocount)).SPID Then Exit For
                                End If
                            Next FTnocount
                            ' The inner loop exits early on a match, so FTnocount equal to
                            ' nowTool.Length means no unit holds a tool with this SPID.
                            If FTnocount = nowTool.Length Then
                                CurrentToolName = GetStrResID(CFGFileData.Tool.ToolData(toolIndex).Name)
                                errMsg = My.Resources.str1312
                                errMsg = errMsg.Replace("_ToolName", CurrentToolName)
                                findPen = True
                            End If
                        Else
                            FreeUnitFlag = False
                            ' -1 means the unit holds no tool found in ToolData, which counts as a
                            ' mismatch.
                            If nowTool(unitIndex) = -1 Then
                                FreeUnitFlag = True
                            Else
                                If CFGFileData.Tool.ToolData(toolIndex).SPID <> CFGFileData.Tool.ToolData(nowTool(unitIndex)).SPID Then
                                    FreeUnitFlag = True
                                Else
                                    If CFGFileData.Config.UnitKindGet = 1 Then
                                        UnitKindIndex = CondSet.getUnitKindIndexFromID(nowUnit(unitIndex))
                                        If UnitKindIndex = -1 Then
                                            FreeUnitFlag = True
                                        Else
                                            If CFGFileData.Tool.UnitKind(UnitKindIndex).SelectTool(toolIndex) = False Then FreeUnitFlag = True
                                        End If
                                    End If
                                End If
                            End If
                            If FreeUnitFlag = True Then
                                CurrentToolName = GetStrResID(CFGFileData.Tool.UnitData(unitIndex).Name) & ", " & GetStrResID(CFGFileData.Tool.ToolData(toolIndex).Name)
                                errMsg = My.Resources.str1312
                                errMsg = errMsg.Replace("_ToolName", CurrentToolName)
                                findPen = True
                            End If
                        End If
                    End If

                    ' A missing tool only raises a warning: OK goes on to the next marked tool and
                    ' Cancel returns -2. The warning appears once for each missing unit/tool pair.
                    If findPen = True Then

                        msg = CStr(MessageBox.Show(errMsg, My.Resources.str0530, MessageBoxButtons.OKCancel, MessageBoxIcon.Warning))
                        If msg = MsgBoxResult.Cancel Then
                            CheckConditionBeforeOutput = -2
                            Exit Function
                        End If
                    End If
                Next jkn_toolIndex
            Next jkn_unitIndex
        End If
        PenToolID = 0
        PenToolindex = -1
        ' When tools are chosen by number, one of the six plotter tool slots must hold the value
        ' 9001; otherwise the check returns -1 with str1468.
        If CFGFileData.Tool.ToolNameSelect = False Then
            For PenToolID = 0 To 5
                If Val(INIFileData.Plotter.Tool(PenToolID)) = 9001 Then
                    PenToolindex = PenToolID
                    Exit For
                End If
            Next PenToolID
            If PenToolindex = -1 Then
                errMsg = My.Resources.str1468
                CheckConditionBeforeOutput = -1
                findPen = True
                Exit Function
            End If
        End If
        ' This point is reached only after every enabled check has passed or the user has accepted
        ' every warning.
        CheckConditionBeforeOutput = 1
    End Function


    Public Function GetMachineToolData_Command(ByRef getString As String) As Boolean    ''2020.07.22
        ' Sends TOOLGET and returns the reply text in getString. It works only in mode 2 over LAN
        ' and opens the port with PortConfig when EfPlotterInitComp is False. False is returned
        ' when any step fails or the reply is empty.
        GetMachineToolData_Command = True
        If CFGFileData.Config.ToolInfoGet <> 2 Then
            GetMachineToolData_Command = False
            Exit Function
        End If
        If INIFileData.Communication.PortType <> "LAN" Then
            GetMachineToolData_Command = False
            Exit Function
        End If
        If EfPlotterInitComp = False Then
            If PortConfig() = False Then
                GetMachineToolData_Command = False
                Exit Function
            End If
        End If
        ' LANRead fills this builder, created with an initial capacity of 64 characters, with the
        ' machine's reply.
        Dim str As New System.Text.StringBuilder(64)
        ' If sending the command fails, the port is closed before returning False.
        If PlotCtrl(CFGFileData.Command.TOOLGET) = False Then
            PortClose()
            GetMachineToolData_Command = False
            Exit Function
        End If
        Call LANRead(str, 0)

        If str.Length = 0 Then
            PortClose()
            GetMachineToolData_Command = False
            Exit Function
        Else
            ' After a good read the port is closed and EfPlotterInitComp is cleared, so the next
            ' command sets up the port again through PortConfig.
            getString = str.ToString()
            PortClose()
            EfPlotterInitComp = False
        End If
    End Function

Public Sub Set_CondSet_DetealSettingActive(ByRef setStr As STR_CUTCONDITION_DetealSettingActive,
                                                                                  ByVal toolName As String)
        ' All seven detail settings start enabled; the configuration switches and the tool type
        ' then turn some of them off.
        setStr.CutAngleForCircle_Active = True
        setStr.StartPenPressCorrect_Active = True
        setStr.ArcCutSpeed_Active = True
        setStr.Mindiameter_Active = True
        setStr.CircleThetaCorrect_Active = True
        setStr.CircleCutCount_Active = True
        setStr.Flute_Active = True


        Dim selectToolSP As Short = 0
        If CFGFileData.Config.StartingPressure = False Then setStr.StartPenPressCorrect_Active = False
        If CFGFileData.Config.ArcTheta = False Then setStr.CircleThetaCorrect_Active = False
        If CFGFileData.Config.FluteEnable = False Then setStr.Flute_Active = False
        ' Milling and V-cut tools disable all seven settings. These checks find the tool by name,
        ' so they change nothing when ToolNameSelect is off or the name is unknown.
        If IsMillingToolName(toolName) = True Then
            setStr.ArcCutSpeed_Active = False
            setStr.CutAngleForCircle_Active = False
            setStr.StartPenPressCorrect_Active = False
            setStr.Mindiameter_Active = False
            setStr.CircleThetaCorrect_Active = False
            setStr.CircleCutCount_Active = False
            setStr.Flute_Active = False
        ElseIf IsVCutToolName(toolName) = True Then
            setStr.ArcCutSpeed_Active = False
            setStr.CutAngleForCircle_Active = False
            setStr.StartPenPressCorrect_Active = False
            setStr.Mindiameter_Active = False
            setStr.CircleThetaCorrect_Active = False
            setStr.CircleCutCount_Active = False
            setStr.Flute_Active = False
        End If


        ' Flute_Active is decided again here and overrides the lines above. With name selection,
        ' tools whose SPID is 16, 17 or 27 turn it off, and all others turn it on, including
        ' unknown names, whose SPID stays 0. With number selection it is always on.
        If CFGFileData.Tool.ToolNameSelect = True Then
            If getToolDataIndexFromName(toolName) <> -1 Then
                selectToolSP = CFGFileData.Tool.ToolData(getToolDataIndexFromName(toolName)).SPID
            End If
            If selectToolSP <> 16 And selectToolSP <> 17 And selectToolSP <> 27 Then
                setStr.Flute_Active = True
            Else
                setStr.Flute_Active = False
            End If
        Else
            setStr.Flute_Active = True
        End If

    End Sub

    Public Function setCommentCondition(ByVal ConditionID As Short) As Boolean
        Dim toolID As Short
        Dim TD_Index As Short = -1

        ' Sets up a fixed condition for comment output on the current drawing, with material and
        ' thickness numbers 0 and the given condition number.
        Etmemory(Eizumenid).MaterialNo = 0              ' 段取り部番
        Etmemory(Eizumenid).AtsusaNo = 0                ' 段取り厚み条件
        Etmemory(Eizumenid).CondNo = ConditionID        ' 段取り部番

        TD_Index = -1
        ' With name selection, the pen is the tool with Name ID 9001 on unit 1. With number
        ' selection, the pen is the 1-based slot of the first plotter tool set to 9001; for
        ' example, slot index 2 gives PenNo 3. If no slot holds 9001, PenNo keeps its previous
        ' value.
        If CFGFileData.Tool.ToolNameSelect = True Then
            TempCondition(0).UnitNo = 1
            TempCondition(0).PenNo = 9001
        ElseIf CFGFileData.Tool.ToolNumberSelect = True Then
            TempCondition(0).UnitNo = 0
            For toolID = 0 To 5
                If Val(INIFileData.Plotter.Tool(toolID)) = 9001 Then
                    TD_Index = toolID
                    Exit For
                End If
            Next toolID
            If TD_Index <> -1 Then
                TempCondition(0).PenNo = TD_Index + 1
            End If
        End If
        ' 段取りスピード
        TempCondition(0).Speed = INIFileData.Other.CommentSpeed
        ' 段取り圧力
        TempCondition(0).Press = INIFileData.Other.CommentPress

        ' カット条件
        TempCondition(0).CutNo = 0
        ' The cutting parameters are zeroed and a single pass is set, so only the speed and
        ' pressure taken from the INI comment settings affect the output.
        TempCondition(0).CutDown = 0.0
        TempCondition(0).Number = 1
        TempCondition(0).CutDir = 0
        TempCondition(0).Rpm = 0.0
        TempCondition(0).ZSpeed = 0
        TempCondition(0).VUncut = 0.0
        TempCondition(0).VOffset = 0.0

        ' NowCondition(0) receives the finished temporary condition before the grid condition is
        ' reset.
        NowCondition(0) = TempCondition(0)
        ' Initialize_NowCutCondition_grdCondSet runs first, and the assignments after it replace
        ' its values with fixed ones.
        Call Initialize_NowCutCondition_grdCondSet()
        NowCutCondition_grdCondSet.WorkThickness = CFGFileData.Config.WorkThicknessParam.DefaultParam
        ' Circle over-cut is fixed at 360 and work thickness takes the configured default; the
        ' start-press, arc-speed, minimum-diameter, angle and cut-count options are switched off.
        NowCutCondition_grdCondSet.CircleOverCut = 360
        NowCutCondition_grdCondSet.StartPressFlag = False
        NowCutCondition_grdCondSet.StartPress = 0.0
        NowCutCondition_grdCondSet.ArcCutSpeedFlag = False
        NowCutCondition_grdCondSet.ArcCutSpeed = 0
        NowCutCondition_grdCondSet.MinDiameterFlag = False
        NowCutCondition_grdCondSet.MinMumr = 0.0
        NowCutCondition_grdCondSet.MinArc = 0.0
        NowCutCondition_grdCondSet.MinUnit = 0
        NowCutCondition_grdCondSet.MinTool = 0
        NowCutCondition_grdCondSet.MinCutterID = 0
        NowCutCondition_grdCondSet.MinPress = 0
        NowCutCondition_grdCondSet.MinZPos = 0.0
        NowCutCondition_grdCondSet.MinSpeed = 0
        NowCutCondition_grdCondSet.MinZSpeed = 0.0
        NowCutCondition_grdCondSet.DegSetFlag = False
        NowCutCondition_grdCondSet.Unit1Deg1 = 0.0
        NowCutCondition_grdCondSet.Unit1Deg2 = 0.0
        NowCutCondition_grdCondSet.Unit1Deg3 = 0.0
        NowCutCondition_grdCondSet.Unit1Deg4 = 0.0
        NowCutCondition_grdCondSet.Unit1Deg5 = 0.0
        NowCutCondition_grdCondSet.Unit1Deg6 = 0.0
        NowCutCondition_grdCondSet.Unit1Deg7 = 0.0
        NowCutCondition_grdCondSet.Unit2Deg1 = 0.0
        NowCutCondition_grdCondSet.Unit2Deg2 = 0.0
        NowCutCondition_grdCondSet.Unit2Deg3 = 0.0
        NowCutCondition_grdCondSet.Unit2Deg4 = 0.0
        NowCutCondition_grdCondSet.Unit2Deg5 = 0.0
        NowCutCondition_grdCondSet.Unit2Deg6 = 0.0
        NowCutCondition_grdCondSet.Unit2Deg7 = 0.0
        NowCutCondition_grdCondSet.Unit3Deg1 = 0.0
        NowCutCondition_grdCondSet.Unit3Deg2 = 0.0
        NowCutCondition_grdCondSet.Unit3Deg3 = 0.0
        NowCutCondition_grdCondSet.Unit3Deg4 = 0.0
        NowCutCondition_grdCondSet.Unit3Deg5 = 0.0
        NowCutCondition_grdCondSet.Unit3Deg6 = 0.0
        NowCutCondition_grdCondSet.Unit3Deg7 = 0.0
        NowCutCondition_grdCondSet.CircleCutCountFlag = False
        NowCutCondition_grdCondSet.CircleCutCountDiameter = 0.0
        NowCutCondition_grdCondSet.CircleCutCountPlusCutTimes = 0
        NowCutCondition_grdCondSet.FluteFlag = False
        NowCutCondition_grdCondSet.FlutePress = 0.0
        NowCutCondition_grdCondSet.FluteZPos = 0.0
        ' The flute angle is 45, and the flute speed is 10 passed through
        ' CondSet.ChangeSpeedUnit_PlotterUnitTomm and cast to Short.
        NowCutCondition_grdCondSet.FluteDeg = 45
        NowCutCondition_grdCondSet.FluteSpeed = CShort(CondSet.ChangeSpeedUnit_PlotterUnitTomm(10))
        ' The remaining option flags and their values are cleared, so a comment pass carries no
        ' joint, finish, hatching or V-cut settings.
        NowCutCondition_grdCondSet.mUseOutFlag = False
        NowCutCondition_grdCondSet.mAdStEndFlag = False
        NowCutCondition_grdCondSet.mDrillFlag = False
        NowCutCondition_grdCondSet.mJointSetFlag = False
        NowCutCondition_grdCondSet.mJointNum = 0
        NowCutCondition_grdCondSet.mJointL = 0.0
        NowCutCondition_grdCondSet.mJointH = 0.0
        NowCutCondition_grdCondSet.mJointPause = False
        NowCutCondition_grdCondSet.mFinishCutFlag = False
        NowCutCondition_grdCondSet.mFinishOffset = 0.0
        NowCutCondition_grdCondSet.mHatchingSetFlag = False
        NowCutCondition_grdCondSet.mHatchSpace = 0.0
        NowCutCondition_grdCondSet.vPos = 0
        NowCutCondition_grdCondSet.vFoldW = 0.0
        NowCutCondition_grdCondSet.vDirFlag = False
        NowCutCondition_grdCondSet.vZUncutSingle = 0.0
        NowCutCondition_grdCondSet.vZUncutDouble = 0.0
        NowCutCondition_grdCondSet.vFoldWSingle = 0.0
        NowCutCondition_grdCondSet.vTheta = 0.0
        NowCutCondition_grdCondSet.vCutFoldSingleWay = 0.0
        NowCutCondition_grdCondSet.vCutFoldDoubleWay = 0.0


    End Function
#End Region

End Module

' Sends a drawing to a cutting plotter as command strings, one element at a time. GetGroupData,
' GetHeaderData and GetElementData each read a record at a module-level address and then move that
' address to the record's Lpafter, so they must run in that order: group, then header, then
' elements. SerialPlot puts the cut conditions in NowCondition inside each header, while PallaPlot
' runs the whole drawing once per condition and repetition. PlotElement sorts each visible element
' into the pen, roller, min-R, plus-cut or normal cut path. It sets the tool condition with
' CutCondSet or RestoreCond, shifts coordinates with OffsetHosei and sends commands through
' PlotCtrl. Counters, test-address flags and the current condition index ElCounter are shared
' module state that all of these routines read and change.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module PlotModule

    ''' <summary>
    ''' Plots header by header: each visible header goes through every cut condition before the next
    ''' header starts. It returns True on normal completion and also on cancel. It returns the
    ''' default False only when PlotElement fails, so callers must check EfPlotCancel to tell a
    ''' cancel from completion.
    ''' </summary>
    Public Function SerialPlot() As Boolean
        Dim CancelFlag As Boolean
        Dim zz As Short
        Dim MimIndex As Short

        CancelFlag = False
        ' In all-pen mode, condition 0 is forced to nonzero values so the While loop below runs
        ' exactly once, with a single repetition, before the Exit While.
        If EfAllPen Then
            NowCondition(0).CutNo = 1
            NowCondition(0).Press = 1
            NowCondition(0).PenNo = 1
            NowCondition(0).Speed = 1
            NowCondition(0).Number = 1
        End If
        lMimCounter = 0
        ' The walk starts at the first group (Sog). It ends when GetGroupData has copied a zero
        ' Lpafter from the last group into ElGroupAdr.
        ElGroupAdr = EtDataMemAdr.Sog
        ' In test-compare mode, headers are skipped while EfTestBeforeAdr stays True. The flag
        ' clears once the walk reaches lTestMimAdr.
        If EfTestComp Then
            EfTestBeforeAdr = True
        End If
        Do
            CutterBreakCheck()
            GetGroupData()
            ElMimAdr = EtDrawDataGroup.Lpstart
            lNowMimAdr = ElMimAdr

            For MimIndex = 1 To EtDrawDataGroup.uiCount
                ElNowMimCounter = MimIndex
                GetHeaderData()
                ' Both end coordinates are reset to the same large value before every header, so
                ' no end point from the previous header carries over.
                ErEndX = 99999999.9999#
                ErEndY = 99999999.9999#
                EfHeizukeiStart = True
                ' GetHeaderData may have passed over hidden or skipped headers, so the index jumps
                ' past them. For example, with uiCount 5, MimIndex 2 and 2 skipped, MimIndex
                ' becomes 4 and Next makes it 5. If the jump passes uiCount, nothing is plotted
                ' and the loop ends.
                MimIndex = MimIndex + ElSkipMimCounts
                If Not (MimIndex > EtDrawDataGroup.uiCount) Then
                    ElCounter = 0
                    lCutTotalCounter = 0
                    ' The condition list ends at the first entry whose Press is 0. ElCounter is
                    ' shared with CutCondSet, GetOffset and RestoreCond, which all read
                    ' NowCondition(ElCounter).
                    While NowCondition(ElCounter).Press <> 0
                        If EfTestComp And EfTestBeforeAdr Then Exit While
                        PenUpSet()
                        EfHeizukeiStart = False

                        ' Each condition is cut Number times. lCutTotalCounter counts passes
                        ' within this header, and PlotElement uses 0 to mean the first pass.
                        For zz = 1 To NowCondition(ElCounter).Number
                            ElDataAdr = EtDrawDataHeader.Lpstart
                            ' A failed PlotElement leaves the function with its default False.
                            If Not PlotElement() Then Exit Function
                            If EfPlotCancel Then
                                CancelFlag = True
                                Return CancelFlag
                            End If
                            lCutTotalCounter = lCutTotalCounter + 1
                            If EfAllPen Then Exit For
                        Next zz
                        ElCounter = ElCounter + 1
                        If EfAllPen Then Exit While
                    End While
                    If EfTestComp Then
                        ' Once the header at the test address has finished, the flag clears, so
                        ' the headers after it are plotted.
                        If lNowMimAdr = lTestMimAdr Then
                            EfTestBeforeAdr = False
                        End If
                    End If
                    ' ElMimAdr already points past this header, so the next loop starts comparing
                    ' from there.
                    lNowMimAdr = ElMimAdr
                End If
            Next MimIndex
        Loop Until ElGroupAdr = IntPtr.Zero
        CancelFlag = True
        Return CancelFlag
    End Function
    ''' <summary>
    ''' Plots condition by condition. Each repetition of each condition walks every group and header
    ''' once. In test mode (EfTest) ElCounter and the counters are not reset, except that the
    ''' counters restart when no test address is recorded yet. A test call returns after the first
    ''' header that marks EfFindTestMim, or else after one full pass.
    ''' </summary>
    Public Function PallaPlot() As Boolean
        Dim CancelFlag As Boolean
        Dim zz As Short
        Dim MimIndex As Short
        CancelFlag = False
        If EfTest Then
            If lTestMimAdr = IntPtr.Zero Then
                lMimCounter = 0
                lCutTotalCounter = 0
            End If
        Else
            EfHeizukeiStart = True
            ElCounter = 0
            lMimCounter = 0
            lCutTotalCounter = 0
        End If

        While NowCondition(ElCounter).Press <> 0
            PenUpSet()
            EfHeizukeiStart = False
            For zz = 1 To NowCondition(ElCounter).Number
                ' The group walk restarts from Sog for every pass, and the test-compare skip is
                ' re-armed for each pass.
                ElGroupAdr = EtDataMemAdr.Sog
                If EfTestComp Then
                    EfTestBeforeAdr = True
                Else
                    EfTestBeforeAdr = False
                End If
                Do
                    CutterBreakCheck()
                    GetGroupData()

                    ElMimAdr = EtDrawDataGroup.Lpstart

                    lNowMimAdr = ElMimAdr
                    For MimIndex = 1 To EtDrawDataGroup.uiCount
                        ElNowMimCounter = MimIndex

                        GetHeaderData()

                        ErEndX = 99999999.9999#
                        ErEndY = 99999999.9999#
                        ' This does the same skip jump as in SerialPlot.
                        MimIndex = MimIndex + ElSkipMimCounts

                        If Not (MimIndex > EtDrawDataGroup.uiCount) Then

                            ' A header is plotted unless test-compare mode is on and the test
                            ' address has not been reached yet.
                            If Not EfTestComp Or (EfTestComp And Not EfTestBeforeAdr) Then
                                ElDataAdr = EtDrawDataHeader.Lpstart
                                If Not PlotElement() Then Exit Function
                                If EfPlotCancel Then
                                    CancelFlag = True
                                    Return CancelFlag
                                End If

                            End If
                            If EfTest Then
                                ' PlotElement sets EfFindTestMim after it sends a normal cut
                                ' element in test mode, so the test stops after that header.
                                If EfFindTestMim Then
                                    lCutTotalCounter = lCutTotalCounter + 1
                                    CancelFlag = True
                                    Return CancelFlag
                                End If
                            End If
                            If EfTestComp Then
                                If lNowMimAdr = lTestMimAdr Then
                                    EfTestBeforeAdr = False
                                End If
                            End If
                            lNowMimAdr = ElMimAdr
                        End If

                    Next MimIndex

                Loop Until ElGroupAdr = IntPtr.Zero

                ' Here lCutTotalCounter counts whole passes over the drawing, not passes within
                ' one header as in SerialPlot.
                lCutTotalCounter = lCutTotalCounter + 1
                If EfTest Then
                    ' A nonzero lTestMimAdr stops the counters from being reset at the top of the
                    ' next test call.
                    lTestMimAdr = New IntPtr(-1)
                    CancelFlag = True  'SIR Test Addr 96/1/31
                    Return CancelFlag
                End If
                If EfAllPen Then Exit For
            Next zz

            ElCounter = ElCounter + 1
            If EfAllPen Then Exit While
        End While
        CancelFlag = True
        Return CancelFlag
    End Function


    ''' <summary>
    ''' ErMultiple is the inverse of the output pitch. For example, a pitch of 0.025 gives 40, which
    ''' PlusCutCirCle uses to scale coordinates. A pitch of 0 returns False and leaves ErMultiple
    ''' unchanged.
    ''' </summary>
    Public Function GetGDU() As Boolean

        If CFGFileData.Config.OutputPich = 0 Then
            GetGDU = False
            Exit Function
        End If
        ErMultiple = 1 / CFGFileData.Config.OutputPich
        GetGDU = True
    End Function

    ''' <summary>
    ''' Sets ErCutterOffset for the current condition's cutter from the pen grid row. A nonzero
    ''' offset cell always wins. Otherwise a pen no taller than the work thickness uses its full
    ''' width, and a taller pen is scaled by thickness. For example, width 2, height 4 and thickness
    ''' 1 give 1*2/4 = 0.5. If no cutter is found, the offset is 0.
    ''' </summary>
    Private Sub GetOffset()
        Dim CutterIndex As Short
        Dim ThicknessIndex As Short
        Dim PenWidth As Single
        Dim PenHeight As Single
        Dim WorkThickness As Single

        ThicknessIndex = FindThickness(Etmemory(Eizumenid).AtsusaNo)
        CutterIndex = FindCutter(NowCondition(ElCounter).CutNo)

        If CBool(CutterIndex = -1) Or 0 Then
            ErCutterOffset = 0
            Exit Sub
        End If
        ' Val turns a blank or non-numeric cell into 0.
        PenWidth = Val(CondSet.grdPEN(CondSet.grdPEN_WIDTH_Column.Index, CutterIndex).Value)
        PenHeight = Val(CondSet.grdPEN(CondSet.grdPEN_HEIGHT_Column.Index, CutterIndex).Value)
        WorkThickness = NowCutCondition_grdCondSet.WorkThickness
        EiCutterMultiple = Val(CondSet.grdPEN(CondSet.grdPEN_PENTYPE_Column.Index, CutterIndex).Value)
        Dim zz As Single
        zz = Val(CondSet.grdPEN(CondSet.grdPEN_OFFSET_Column.Index, CutterIndex).Value)
        If zz = 0 Then
            If PenHeight <= WorkThickness Then
                ErCutterOffset = PenWidth
            Else
                ' This guards the division below.
                If PenHeight = 0 Then
                    ErCutterOffset = 0
                Else
                    ErCutterOffset = WorkThickness * PenWidth / PenHeight
                End If
            End If
        Else
            ErCutterOffset = zz
        End If
    End Sub

    ''' <summary>
    ''' START and the option command go out as one string. The function returns False if PlotCtrl
    ''' fails.
    ''' </summary>
    Private Function PlotterInit() As Boolean
        Dim PlotBuf As String

        PlotBuf = CFGFileData.Command.START + CFGFileData.Command.OPTIONCommand
        If Not PlotCtrl(PlotBuf) Then Return False
        Return True

    End Function


    Public Sub GetGroupData()
        ' The group record is read first and then the address moves to the next group. A zero
        ' Lpafter ends both plot loops.
        GetGroup2(EtDrawDataGroup, ElGroupAdr)
        ElGroupAdr = EtDrawDataGroup.Lpafter
    End Sub

    ''' <summary>
    ''' Walks headers from ElMimAdr until it finds one to plot. A header qualifies if its first
    ''' element's layer is output, and in test-compare mode only if it also lies after the test
    ''' address. Headers passed over are counted in ElSkipMimCounts so the caller's index stays in
    ''' step. On exit, EtDrawDataHeader holds the chosen header and ElMimAdr already points past it.
    ''' The walk also stops at the group's end even if nothing was found.
    ''' </summary>
    Public Sub GetHeaderData()
        ElSkipMimCounts = 0
        Dim findmim As Boolean
        findmim = True
        Do While findmim
            ' The header's own address is kept for the test-address comparison below.
            lNowMimAdr = ElMimAdr
            GetMim2(EtDrawDataHeader, ElMimAdr)
            ElDataAdr = EtDrawDataHeader.Lpstart

            ' Only the header's first element decides whether the whole header is visible.
            GetEle2(EtDrawDataElement, ElDataAdr)
            If CheckLayerOutputFromLayerID(EtDrawDataElement.uiLayerID, layerTableData(Eizumenid)) Then
                If EfTestComp Then 'TEST off
                    If EfTestBeforeAdr Then  'test off before
                        If EfReTry Then
                            lMimCounter = lMimCounter + 1
                        End If
                    Else
                        findmim = False
                        If EfComp Or EfAllPen Then
                            lMimCounter = lMimCounter + 1
                        Else
                            ' Outside compare and all-pen modes, every header is cut
                            ' ElTotalCutCounts times, so the progress count advances by that many
                            ' at once.
                            lMimCounter = lMimCounter + ElTotalCutCounts
                        End If
                    End If
                Else
                    findmim = False
                    If EtDrawDataElement.Uiflag And &H0 And Not IsRetryRoller Then
                        lMimCounter = 1
                    End If
                    If EfComp Or EfAllPen Then
                        lMimCounter = lMimCounter + 1
                    Else
                        lMimCounter = lMimCounter + ElTotalCutCounts
                    End If
                End If

            Else
                ' Hidden headers still advance the progress count, so the gauge can reach 100% of
                ' lTotalMim.
                ElSkipMimCounts = ElSkipMimCounts + 1
                If Not EfTest Then
                    If Not EfTestComp Or (EfTestComp And Not EfTestBeforeAdr) Then
                        If EfComp Or EfAllPen Then
                            lMimCounter = lMimCounter + 1
                        Else
                            lMimCounter = lMimCounter + ElTotalCutCounts
                        End If
                    Else
                        If EfReTry Then
                            lMimCounter = lMimCounter + 1
                        End If

                    End If
                End If
            End If
            If EfTestComp Then
                If EfTestBeforeAdr Then
                    ' The header at the test address is skipped too, so plotting resumes with the
                    ' header after it.
                    If lNowMimAdr = lTestMimAdr Then
                        EfTestBeforeAdr = False
                        ElSkipMimCounts = ElSkipMimCounts + 1
                    Else
                        ' A visible header before the test address is counted as skipped, so the
                        ' caller does not plot it.
                        If CheckLayerOutputFromLayerID(EtDrawDataElement.uiLayerID, layerTableData(Eizumenid)) Then
                            ElSkipMimCounts = ElSkipMimCounts + 1
                        End If
                    End If
                End If
            End If
            ' The walk stops at the group's last header, even if no header qualified.
            If ElNowMimCounter + ElSkipMimCounts > EtDrawDataGroup.uiCount Then findmim = False
            ElMimAdr = EtDrawDataHeader.Lpafter
        Loop
        If Not EfTest Then
            If lTotalMim <> 0 Then
                ' The gauge shows a truncated percentage. For example, 30 of 120 headers gives
                ' Int(25.0) = 25, shown as "25%".
                Sending.Gauge1.Value = VB.Int(lMimCounter / lTotalMim * 100)
                Sending.Label2.Text = CStr(Sending.Gauge1.Value) & "%"
            End If
            ' Lets the window repaint and handle pending events while the long send runs.
            Application.DoEvents()
        End If
    End Sub

    ''' <summary>
    ''' The same element record is read into both the normal and the Divi structure before the
    ''' address moves to the next element. MakePlotStringDivi works from the Divi copy.
    ''' </summary>
    Public Sub GetElementData()
        GetEle2(EtDrawDataElement, ElDataAdr)
        GetEle2(EtDrawDataElementDivi, ElDataAdr)
        ElDataAdr = EtDrawDataElement.Lpafter
    End Sub

    ''' <summary>
    ''' Sends the tool condition for NowCondition(ElCounter) and returns False when any PlotCtrl
    ''' call fails. Trace output sends only the pen and the INI trace speed. All-pen mode hands off
    ''' to AllPenPrep. Otherwise the tool's table entry is used, or the base parameters when the
    ''' resource ID is not found. Each setting is sent only when that tool's flag allows it.
    ''' </summary>
    Public Function CutCondSet() As Boolean
        Dim ToolData As StrTool

        CutCondSet = False
        VCutConditionOutput = False
        If TraceOutputMode = True Then
            MakePenSetStr("TRACE")

            If Not PlotCtrl(EsComBuf) Then Exit Function
            MakeSpeedString(INIFileData.OutputSetting.TraceOutputSpeed, "TRACE")
            If Not PlotCtrl(EsComBuf) Then Exit Function
            CutCondSet = True
            Exit Function
        End If
        If Not EfAllPen Then
            Dim ToolIndex As Short = getToolIndexFromResID(NowCondition(ElCounter).PenNo)

            If IsVCutToolResID(NowCondition(ElCounter).PenNo) = True Then
                VCutConditionOutput = True
            End If

            If ToolIndex = -1 Then
                ToolData = CFGFileData.Tool.BaseToolParam
            Else
                ToolData = CFGFileData.Tool.ToolData(ToolIndex)
            End If

            ' The blade offset is computed for the base tool or for a tool with BladeSet. Other
            ' tools cut with an offset of 0.
            If ToolIndex = -1 Then
                GetOffset()
            Else
                If CFGFileData.Tool.ToolData(ToolIndex).BladeSet Then
                    GetOffset()
                Else
                    ErCutterOffset = 0
                End If

            End If
            sendSitaHoseiCmd(NowCondition(ElCounter).UnitNo)
            sendStartPressCmd()


            ' Press and speed are saved so that RestoreCond can resend them after a pen or min-R
            ' stretch.
            ElCutPress = NowCondition(ElCounter).Press
            ElCutspeed = NowCondition(ElCounter).Speed

            ' While a pen or min-R no-cut stretch is active, no cut commands are sent here.
            If (Not EfNoCutMinR And Not EfNoCutPen) Then
                MakePenSetStr("CUT")

                If Not PlotCtrl(EsComBuf) Then Exit Function
                If ToolData.PressSet Then
                    MakePressString(NowCondition(ElCounter).Press, "CUT")
                    If Not PlotCtrl(EsComBuf) Then Exit Function
                End If
                If ToolData.SpeedSet Then
                    MakeSpeedString(NowCondition(ElCounter).Speed, "CUT")
                    If Not PlotCtrl(EsComBuf) Then Exit Function
                End If
                If ToolData.ZPosSet Then

                    CutterLengthSet(NowCondition(ElCounter).CutDown, getToolSPFromResID(NowCondition(ElCounter).PenNo))

                    ' When CutterLengthSet leaves the buffer empty, no Z-position command is sent.
                    If EsComBuf <> "" Then
                        If Not PlotCtrl(EsComBuf) Then Exit Function
                    End If
                End If


                If ToolData.ZSpeedSet Then


                    MakeZSpeedString(NowCondition(ElCounter).ZSpeed)
                    If Not PlotCtrl(EsComBuf) Then Exit Function
                End If


            End If
        Else
            AllPenPrep()
        End If
        CutCondSet = True

    End Function

    ''' <summary>
    ''' Plots every element of the current header, starting at ElDataAdr. Visible elements are
    ''' sorted into one path each. Flag bits 1 to 3 equal to 12 mean roller, and any other nonzero
    ''' value means pen. Otherwise the element goes to pen if CheckOffset holds, to min-R if the
    ''' radius or arc is small, or to plus-cut for a small circle. The function returns False only
    ''' when a command send fails. A cancel ends the loop early but still returns True.
    ''' </summary>
    Public Function PlotElement() As Boolean
        Dim i As Short

        Dim j As Short
        Dim ElementOut As Short
        Dim Work As String
        EtDrawDataDiviCheckFlag = False
        For j = 1 To EtDrawDataHeader.uiCount
            GetElementData()
            OffsetHosei(EtDrawDataElement)

            ' Bits 1 to 3 of the flag are kept. For example, a flag of 13 gives 12, which is a
            ' roller, and a flag of 2 gives 2, which is a pen.
            ElementOut = EtDrawDataElement.Uiflag And &HE
            If CheckLayerOutputFromLayerID(EtDrawDataElement.uiLayerID, layerTableData(Eizumenid)) Then

                EfMimR = False
                EfNowPen = False
                EfNowRoller = False
                EfPlusCut = False
                If Not EfAllPen Then
                    If ElementOut > 0 Then
                        If ElementOut = 12 Then
                            EfNowRoller = True
                        Else
                            EfNowPen = True
                        End If
                    ElseIf CheckOffset() Then
                        EfNowPen = True

                    ElseIf CheckMinR() Then
                        EfMimR = True
                    ElseIf CheckMinArc() Then
                        EfMimR = True
                    ElseIf CheckPlusCut() Then
                        EfPlusCut = True
                    End If

                End If
                ' For a multi-element header on the cut path, the neighbouring elements are
                ' loaded. Spline runs are counted in SpEleCounter, where a type 6 with
                ' EbSplineValue 0 starts a run and later type 5 or 6 elements extend it.
                If EtDrawDataHeader.uiCount <> 1 And Not EfNowPen And Not EfMimR Then 'NOT SP COUNT
                    '-------------------------------SERCH SPLINE 2000.04.27-----------------------------------------
                    If EtDrawDataElement.uiType = 6 And EbSplineValue = 0 Then
                        SpEleCounter = 1
                        If (EfNowPen Or EfMimR Or EfNowRoller And Not IsRetryRoller) And lCutTotalCounter = 0 Then
                            If EfNowPen Then
                                If Not EfNoCutPen Then
                                    PenPlotProc()
                                    EfNoCutPen = True
                                End If
                            ElseIf EfNowRoller Then
                                RollerPlotProc()
                            ElseIf EfMimR Then
                                If Not EfNoCutMinR Then
                                    MinRProcess()
                                    EfNoCutMinR = True
                                End If
                            End If
                        Else
                            If EfNowRoller Then
                                RollerPlotProc()
                            ElseIf j = 1 Then
                                If Not CutCondSet() Then Exit Function
                            End If
                        End If
                    ElseIf EtDrawDataElement.uiType = 6 Or EtDrawDataElement.uiType = 5 Then
                        SpEleCounter = SpEleCounter + 1
                    End If
                    '-------------------------------------------------------------------------
                    If EtDrawDataHeader.uiCount <> SpEleCounter And Not EfNowPen And Not EfMimR Then 'NOT SP COUNT
                        ' For the first element, the previous neighbour is the header's last
                        ' element. It is reached by following Lpafter uiCount-1 times from the
                        ' first element, which treats the header as a closed contour.
                        If j = 1 Then
                            If Not (EtDrawDataElement.uiType = 5 Or (EtDrawDataElement.uiType = 6 And EbSplineValue = 1)) Then
                                GetMimData(EtDrawDataElement.Lpafter, EtTemp2Element)
                                For i = 1 To EtDrawDataHeader.uiCount - 2
                                    GetMimData(EtTemp2Element.Lpafter, EtTemp2Element)
                                Next i
                                OffsetHosei(EtTemp2Element)
                            End If
                            If EtDrawDataElement.uiType = 6 And EbSplineValue = 0 Then
                                EtSplineStartElement = EtDrawDataElement
                            End If
                        Else
                            If Not (EtDrawDataElement.uiType = 5 Or (EtDrawDataElement.uiType = 6 And EbSplineValue = 1)) Then
                                GetMimData(EtDrawDataElement.LpBefore, EtTemp2Element)
                                OffsetHosei(EtTemp2Element)
                            End If
                            If EtDrawDataElement.uiType = 6 And EbSplineValue = 0 Then
                                EtSplineStartElement = EtDrawDataElement
                            End If
                        End If
                        '-------------------------End SERCH SPLINE-------------------------------------------
                        If j = EtDrawDataHeader.uiCount Then
                            GetMimData(EtDrawDataHeader.Lpstart, EtTempElement)
                            OffsetHosei(EtTempElement)
                        Else
                            GetMimData(ElDataAdr, EtTempElement)
                            OffsetHosei(EtTempElement)
                        End If
                    End If
                End If

                If EtDrawDataElement.uiType = 5 Or EtDrawDataElement.uiType = 6 Then SplineValueSet()
                If EtDrawDataHeader.uiCount <> 1 Then
                    If Not EfAllPen And Not EfNowPen Then
                        ' When every element of the header belongs to one spline run,
                        ' StartEndHosei is not called.
                        If EtDrawDataHeader.uiCount <> SpEleCounter Then
                            StartEndHosei()
                        End If
                    End If
                End If
                '-------------------------------SERCH SPLINE 2000.04.27-----------------------------------------
                If Not (EtDrawDataElement.uiType = 5 Or (EtDrawDataElement.uiType = 6 And EbSplineValue = 0)) Then
                    ' A normal cut element after a pen or min-R stretch clears the no-cut flags
                    ' and resends the saved cut condition.
                    If (EfNoCutMinR Or EfNoCutPen) And (Not EfMimR And Not EfNowPen) Then
                        EfNoCutMinR = False
                        EfNoCutPen = False
                        If Not RestoreCond() Then Exit Function
                    End If
                    ' Pen, min-R and roller handling happens only on the first pass. EfNoCutPen
                    ' and EfNoCutMinR make PenPlotProc and MinRProcess run once per stretch.
                    ' Otherwise the cut condition is set at the header's first element.
                    If (EfNowPen Or EfMimR Or EfNowRoller And Not IsRetryRoller) And lCutTotalCounter = 0 Then
                        If EfNowPen Then
                            If Not EfNoCutPen Then
                                PenPlotProc()
                                EfNoCutPen = True
                            End If
                        ElseIf EfNowRoller Then
                            RollerPlotProc()
                        ElseIf EfMimR Then
                            If Not EfNoCutMinR Then
                                MinRProcess()
                                EfNoCutMinR = True
                            End If
                        End If
                    Else
                        If EfNowRoller Then
                            RollerPlotProc()
                        ElseIf j = 1 Then
                            If Not CutCondSet() Then Exit Function
                        End If
                    End If
                    '----------------------------------------------------------------------------------------------
                    If Not EfNowPen And Not EfMimR And Not EfNowRoller Or (EfNowRoller And IsRetryRoller) Or lCutTotalCounter = 0 Then
                        MakePlotString()

                        If EsComBuf <> "" Then
                            If Not PlotCtrl(EsComBuf) Then Exit Function
                            If EfPlusCut Then
                                ' Extra circles are cut only on the last pass. For example, with
                                ' ElTotalCutCounts 3 that is lCutTotalCounter 2.
                                If lCutTotalCounter = ElTotalCutCounts - 1 Then
                                    Work = EsComBuf
                                    PlusCutCirCle(Work)
                                End If
                            End If


                        End If
                        If EtDrawDataDiviCheckFlag Then
                            MakePlotStringDivi()
                            If EsComBuf <> "" Then
                                If Not PlotCtrl(EsComBuf) Then Exit Function

                                If EfPlusCut Then
                                    If lCutTotalCounter = ElTotalCutCounts - 1 Then
                                        Work = EsComBuf
                                        PlusCutCirCle(Work)
                                    End If
                                End If

                            End If
                            EtDrawDataDiviCheckFlag = False
                        End If
                    End If
                    ' The first normal element in test mode marks the header as found. The test
                    ' address is recorded only while it is still zero.
                    If EfTest Then
                        If Not EfNowPen And Not EfMimR Then
                            EfFindTestMim = True
                            If lTestMimAdr = IntPtr.Zero Then
                                lTestMimAdr = lNowMimAdr
                            End If
                        End If
                    End If

                End If
            End If
            System.Windows.Forms.Application.DoEvents()

            If EfPlotCancel Then Exit For
        Next j
        PlotElement = True
    End Function

    ''' <summary>
    ''' Resends the saved cut condition: pen, then press and speed if nonzero, then cutter length.
    ''' It returns False when a send fails. In all-pen mode nothing is sent and it returns True.
    ''' </summary>
    Public Function RestoreCond() As Boolean

        If EfAllPen Then
        Else
            MakePenSetStr("CUT")
            If Not PlotCtrl(EsComBuf) Then Exit Function
            If ElCutPress Then

                MakePressString(ElCutPress, "CUT")
                If Not PlotCtrl(EsComBuf) Then Exit Function
            End If
            If ElCutspeed Then

                MakeSpeedString(ElCutspeed, "CUT")
                If Not PlotCtrl(EsComBuf) Then Exit Function
            End If

            CutterLengthSet(NowCondition(ElCounter).CutDown, getToolSPFromResID(NowCondition(ElCounter).PenNo))
            If Not PlotCtrl(EsComBuf) Then Exit Function
        End If
        RestoreCond = True

    End Function


    ''' <summary>
    ''' Moves an element in place into output coordinates. Preview modes add the group offset and
    ''' subtract the data area's left and bottom, rounded to three decimals. For example,
    ''' CInt(12.34567*1000)/1000 gives 12.346. Other modes add the machine offsets and the group
    ''' offset, plus 1 when the plotter name starts with "cfs".
    ''' </summary>
    Public Sub OffsetHosei(ByRef TargetElement As DataElement)
        Dim HoseiChi As Single

        HoseiChi = 0
        If Microsoft.VisualBasic.Left(INIFileData.Plotter.UsePlotter, 3) = "cfs" Then
            HoseiChi = 1
        End If
        If MakeCutPreviewCommand Or MakeCutPreviewOriginalCommand Then
            TargetElement.X1 = TargetElement.X1 + EtDrawDataGroup.OfsetX - CInt(EtMaxDataArea.rectLeft * 1000) / 1000
            TargetElement.Y1 = TargetElement.Y1 + EtDrawDataGroup.OfsetY - CInt(EtMaxDataArea.Bottom * 1000) / 1000
            ' Types 3, 4 and 7 shift only their first point. CheckMinR reads Y2 of a type 4 as
            ' half its diameter, so it must not be moved.
            If TargetElement.uiType <> 3 And TargetElement.uiType <> 4 And TargetElement.uiType <> 7 Then
                TargetElement.X2 = TargetElement.X2 + EtDrawDataGroup.OfsetX - CInt(EtMaxDataArea.rectLeft * 1000) / 1000
                TargetElement.Y2 = TargetElement.Y2 + EtDrawDataGroup.OfsetY - CInt(EtMaxDataArea.Bottom * 1000) / 1000
            End If
        Else
            TargetElement.X1 = TargetElement.X1 + ErXoffset + EtDrawDataGroup.OfsetX + HoseiChi
            TargetElement.Y1 = TargetElement.Y1 + ErYoffset + EtDrawDataGroup.OfsetY + HoseiChi
            If TargetElement.uiType <> 3 And TargetElement.uiType <> 4 And TargetElement.uiType <> 7 Then
                TargetElement.X2 = TargetElement.X2 + ErXoffset + EtDrawDataGroup.OfsetX + HoseiChi
                TargetElement.Y2 = TargetElement.Y2 + ErYoffset + EtDrawDataGroup.OfsetY + HoseiChi
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors an element within the work area. ReverseCutDirection 1 mirrors X about WK_HL, so
    ''' with WK_HL 1000 an X of 200 becomes 800. Any other value mirrors Y about WK_VR. A type 4
    ''' angle also becomes 180 minus itself, so 30 becomes 150.
    ''' </summary>
    Public Sub TranseMirror(ByRef TargetElement As DataElement)
        If INIFileData.OutputSetting.ReverseCutDirection = 1 Then
            TargetElement.X1 = jele3(Eizumenid).WK_HL - TargetElement.X1
            If TargetElement.uiType <> 3 And TargetElement.uiType <> 4 And TargetElement.uiType <> 7 Then
                TargetElement.X2 = jele3(Eizumenid).WK_HL - TargetElement.X2
            ElseIf TargetElement.uiType = 4 Then
                TargetElement.angle = 180 - TargetElement.angle
            End If
        Else
            TargetElement.Y1 = jele3(Eizumenid).WK_VR - TargetElement.Y1
            If TargetElement.uiType <> 3 And TargetElement.uiType <> 4 And TargetElement.uiType <> 7 Then
                TargetElement.Y2 = jele3(Eizumenid).WK_VR - TargetElement.Y2
            ElseIf TargetElement.uiType = 4 Then
                TargetElement.angle = 180 - TargetElement.angle
            End If
        End If
    End Sub


    ''' <summary>
    ''' Flags a circle (type 3, diameter 2*|angle|) or type 4 (diameter 2*Y2) at or below the
    ''' minimum diameter. The 0.01 slack lets a slightly larger one count: a radius of 1.504 gives
    ''' 2.998, which is within a limit of 3.
    ''' </summary>
    Public Function CheckMinR() As Boolean
        Dim MimR As Single
        CheckMinR = False
        If Not NowCutCondition_grdCondSet.MinDiameterFlag Then Exit Function

        Select Case EtDrawDataElement.uiType
            Case 3
                MimR = System.Math.Abs(EtDrawDataElement.angle) * 2 - 0.01
                If MimR <= NowCutCondition_grdCondSet.MinMumr Then CheckMinR = True
            Case 4
                MimR = EtDrawDataElement.Y2 * 2 - 0.01
                If MimR <= NowCutCondition_grdCondSet.MinMumr Then CheckMinR = True
        End Select
    End Function
    ''' <summary>
    ''' Only a type 3 circle whose diameter, with the same 0.01 slack, is strictly below
    ''' CircleCutCountDiameter gets extra cuts.
    ''' </summary>
    Public Function CheckPlusCut() As Boolean
        Dim MimR As Single
        CheckPlusCut = False
        If Not NowCutCondition_grdCondSet.CircleCutCountFlag Then Exit Function
        If EtDrawDataElement.uiType <> 3 Then Exit Function

        MimR = System.Math.Abs(EtDrawDataElement.angle) * 2 - 0.01
        If MimR < NowCutCondition_grdCondSet.CircleCutCountDiameter Then CheckPlusCut = True

    End Function

    ''' <summary>
    ''' Builds a circle command from the "%"-split template. Token 0 is the prefix. A token
    ''' beginning X01 or Y01 adds the centre X2 or Y2, scaled by ErMultiple and rounded to 0.1. ANG
    ''' adds -360 when TextIndex is 1, else 360. Every token then appends its text after the first
    ''' three characters. For example, X2 10.04 at ErMultiple 40 gives Str(401.6), which is " 401.6"
    ''' with Str's leading space. The command is sent CircleCutCountPlusCutTimes times.
    ''' </summary>
    Public Sub PlusCutCirCle(ByRef CommBuf As String)
        Dim commdata(10) As String
        Dim index As Short
        Dim PlusCutTmp As String
        Dim delim As String
        Dim data As Short
        delim = "%"
        GetToken(CFGFileData.Command.NOPENUPCIRCLE, delim, commdata, data)
        PlusCutTmp = commdata(0)

        For index = 1 To data - 1
            Select Case Microsoft.VisualBasic.Left(commdata(index), 3)
                Case "X01"
                    PlusCutTmp = PlusCutTmp & Str(CInt(EtDrawDataElement.X2 * ErMultiple * 10) / 10)
                Case "Y01"
                    PlusCutTmp = PlusCutTmp & Str(CInt(EtDrawDataElement.Y2 * ErMultiple * 10) / 10)
                Case "ANG"
                    If EtDrawDataElement.TextIndex = 1 Then
                        PlusCutTmp = PlusCutTmp & "-360"
                    Else
                        PlusCutTmp = PlusCutTmp & "360"
                    End If
            End Select
            PlusCutTmp = PlusCutTmp & Microsoft.VisualBasic.Right(commdata(index), Len(commdata(index)) - 3)
        Next

        For index = 1 To NowCutCondition_grdCondSet.CircleCutCountPlusCutTimes
            PlotCtrl(PlusCutTmp)
        Next
    End Sub

    ''' <summary>
    ''' Flags a type 2 element whose end points are close together. For example, differences of 0.31
    ''' and 0.41 lose 0.01 each, giving sqrt(0.3^2+0.4^2) = 0.5, which is then compared with MinArc.
    ''' </summary>
    Public Function CheckMinArc() As Boolean
        Dim DX As Single
        Dim DY As Single
        Dim R As Single
        CheckMinArc = False
        If Not NowCutCondition_grdCondSet.MinDiameterFlag Then Exit Function

        Select Case EtDrawDataElement.uiType
            Case 2

                DX = System.Math.Abs(EtDrawDataElement.X1 - EtDrawDataElement.X2) - 0.01
                DY = System.Math.Abs(EtDrawDataElement.Y1 - EtDrawDataElement.Y2) - 0.01
                R = Math.Sqrt(DX ^ 2 + DY ^ 2)
                If R <= NowCutCondition_grdCondSet.MinArc Then CheckMinArc = True
        End Select
    End Function

End Module

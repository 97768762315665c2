' Builds and sends the plotter command strings used before, during and after output. Most command
' builders expand a template from CFGFileData.Command that GetToken splits at "%", put values in
' place of three-character placeholder codes, and leave the result in the shared EsComBuf; the
' caller then sends it with PlotCtrl. Because every builder overwrites EsComBuf, each string must
' be sent before the next one is built. RePlot walks the group and header data through
' GetGroupData and GetHeaderData and plots each element with PlotElement. ReTry re-runs the whole
' output from a dialog loop, and MoveHead parks the head when output ends.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Module PlotModule

    ''' <summary>
    ''' Sends pen up, then the tool-set command for the min-R tool, then speed, pressure, Z speed
    ''' and Z down commands, each only when the matching flag in the tool data is set. All values
    ''' come from NowCutCondition_grdCondSet. Nothing is sent while EfAllPen is set.
    ''' </summary>
    Public Sub MinRProcess()

        '最小R処理
        Dim Cnt As Integer
        Dim Buf() As String
        Dim DataCount As Short
        Dim Nomi As Short
        Dim SpeedIndex As Short
        Dim TmpToolData As StrTool
        Dim TmpToolIndex As Short

        If EfAllPen Then Exit Sub

        ' Buf has slots 0 to 20 and is reused for every template expanded below.
        Buf = New String(20) {}

        ' SpeedIndex fills the PEN placeholder here, and the S02 and P02 placeholders later on.
        SpeedIndex = getToolSPFromResID(NowCutCondition_grdCondSet.MinTool) 'ツールに対応する素子
        Nomi = NowCutCondition_grdCondSet.MinUnit

        TmpToolIndex = getToolIndexFromResID(NowCutCondition_grdCondSet.MinTool)

        ' A min tool id with no entry gives -1, so the base tool parameters supply the flags
        ' instead.
        If TmpToolIndex = -1 Then
            TmpToolData = CFGFileData.Tool.BaseToolParam
        Else
            TmpToolData = CFGFileData.Tool.ToolData(TmpToolIndex)
        End If

        'ペンアップ
        PlotCtrl(CFGFileData.Command.PENUP)
        'DRAW用ツールセット文字列を取得する(USERPARAMから)
        GetToken(CFGFileData.Command.TOOLSET, "%", Buf, DataCount)
        ' Buf(0) is copied as it is, and each later token loses its first three characters. A
        ' recognised code has its value inserted; an unrecognised one is dropped with nothing in
        ' its place. For example, tokens "T", "PEN," and "UNT;" with SpeedIndex 2 and Nomi 5 give
        ' "T2,5;".
        EsComBuf = Buf(0)
        For Cnt = 1 To DataCount - 1
            Select Case VB.Left(Buf(Cnt), 3)
                Case "PEN"
                    EsComBuf = EsComBuf & SpeedIndex
                Case "UNT"
                    EsComBuf = EsComBuf & Nomi
            End Select
            EsComBuf = EsComBuf & VB.Right(Buf(Cnt), Len(Buf(Cnt)) - 3)
        Next
        'ツールをセットする
        PlotCtrl(EsComBuf)
        '速度指令文字列を取得
        If TmpToolData.SpeedSet = True Then
            'DRAW用速度文字列を作成(USERPARAMから)
            GetToken(CFGFileData.Command.SPEED, "%", Buf, DataCount)
            EsComBuf = Buf(0)
            For Cnt = 1 To DataCount - 1
                Select Case VB.Left(Buf(Cnt), 3)
                    Case "S01", "Smm"
                        EsComBuf = EsComBuf & NowCutCondition_grdCondSet.MinSpeed
                    Case "Scm"
                        ' Scm takes a tenth of MinSpeed, so 200 is sent as 20.
                        EsComBuf = EsComBuf & NowCutCondition_grdCondSet.MinSpeed * 0.1
                    Case "S02"
                        EsComBuf = EsComBuf & SpeedIndex
                End Select
                EsComBuf = EsComBuf & VB.Right(Buf(Cnt), Len(Buf(Cnt)) - 3)
            Next
            '速度セット
            PlotCtrl(EsComBuf)
        End If

        ' The pressure template depends on PressTypeG. That flag comes from the tool's own entry,
        ' or from the base parameters when no entry was found.
        If TmpToolData.PressSet = True Then
            If TmpToolIndex <> -1 Then
                'DRAW用刃圧設定文字列を取得する
                If CFGFileData.Tool.ToolData(TmpToolIndex).PressTypeG = True Then
                    GetToken(CFGFileData.Command.PRESS_G, "%", Buf, DataCount)
                Else
                    GetToken(CFGFileData.Command.PRESS_LV, "%", Buf, DataCount)
                End If
            Else
                'DRAW用刃圧設定文字列を取得する
                If CFGFileData.Tool.BaseToolParam.PressTypeG = True Then
                    GetToken(CFGFileData.Command.PRESS_G, "%", Buf, DataCount)
                Else
                    GetToken(CFGFileData.Command.PRESS_LV, "%", Buf, DataCount)
                End If
            End If
            EsComBuf = Buf(0)
            For Cnt = 1 To DataCount - 1
                Select Case VB.Left(Buf(Cnt), 3)
                    Case "P01"
                        EsComBuf = EsComBuf & NowCutCondition_grdCondSet.MinPress
                    Case "P02"
                        EsComBuf = EsComBuf & SpeedIndex
                End Select
                EsComBuf = EsComBuf & VB.Right(Buf(Cnt), Len(Buf(Cnt)) - 3)
            Next
            '刃圧セット
            PlotCtrl(EsComBuf)
        End If
        'Zスピードをセット
        If TmpToolData.ZSpeedSet = True Then
            GetToken(CFGFileData.Command.ZSPEED, "%", Buf, DataCount)
            EsComBuf = Buf(0)
            For Cnt = 1 To DataCount - 1
                Select Case VB.Left(Buf(Cnt), 3)
                    Case "SPD" 'mm/s
                        EsComBuf = EsComBuf & NowCutCondition_grdCondSet.MinZSpeed
                End Select
                EsComBuf = EsComBuf & VB.Right(Buf(Cnt), Len(Buf(Cnt)) - 3)
            Next
            'Zアップ・ダウンスピードセット
            PlotCtrl(EsComBuf)
        End If

        If TmpToolData.ZPosSet = True Then
            GetToken(CFGFileData.Command.ZDOWN, "%", Buf, DataCount)
            EsComBuf = Buf(0)
            For Cnt = 1 To DataCount - 1
                Select Case VB.Left(Buf(Cnt), 3)
                    Case "LNG"
                        ' The Z position is negated and scaled, so MinZPos 1.5 with DecimalPoint
                        ' 100 gives Str(-150), which is "-150".
                        EsComBuf = EsComBuf & Str(-NowCutCondition_grdCondSet.MinZPos * CFGFileData.Tool.BaseToolParam.ZPosParam.DecimalPoint)
                End Select
                EsComBuf = EsComBuf & VB.Right(Buf(Cnt), Len(Buf(Cnt)) - 3)
            Next
            'Zダウン
            PlotCtrl(EsComBuf)
        End If
    End Sub
    ''' <summary>
    ''' Sends pen set, pressure and speed in this fixed order, using the all-pen values stored in
    ''' EtDataMemAdr. Each builder overwrites EsComBuf, so every string is sent before the next one
    ''' is built.
    ''' </summary>
    Public Sub PenPlotProc()

        'ペンプロットコマンドをセットする
        If EfAllPen Then Exit Sub
        MakePenSetStr("DRAW")
        PlotCtrl(EsComBuf)

        '刃圧文字列セット
        MakePressString(EtDataMemAdr.AllPenPress, "DRAW")
        PlotCtrl(EsComBuf)
        '速度文字列セット
        MakeSpeedString(EtDataMemAdr.AllPenSpeed, "DRAW")
        PlotCtrl(EsComBuf)
    End Sub
    ''' <summary>
    ''' Sends only the ROLLER pen-set command, and does nothing while EfAllPen is set.
    ''' </summary>
    Public Sub RollerPlotProc()

        'コロを出力
        If EfAllPen Then Exit Sub
        MakePenSetStr("ROLLER")
        PlotCtrl(EsComBuf)
    End Sub

    ''' <summary>
    ''' Closes the sending form, then shows RetryPlot in a loop. Each Yes clears EfPlotCancel and
    ''' re-runs OutPlot when Root is 0, or OutPlotByLayer otherwise. The loop ends on No or when
    ''' that run sets EfPlotCancel. The roller choice is kept in IsRetryRoller, so the next dialog
    ''' opens with the last choice. The function returns True on every path that reaches its end.
    ''' </summary>
    Public Function ReTry(ByVal Root As Short) As Boolean

        Dim i As Integer
        Dim sIngTtl, sEndTtl As String
        Dim sItem As String

        i = 0

        Err.Clear()
        Sending.Close()
        Sending = Nothing
        ' Lets pending window messages run after the sending form closes and before the modal
        ' dialog opens.
        Application.DoEvents()

        sIngTtl = My.Resources.str1200
        sEndTtl = My.Resources.str1205
        Do
            ' The attempt number shown is i + 1. The fourth and later attempts all use the same
            ' str1204 suffix.
            Select Case i
                Case 0
                    sItem = My.Resources.str1201
                Case 1
                    sItem = My.Resources.str1202
                Case 2
                    sItem = My.Resources.str1203
                Case Else
                    sItem = My.Resources.str1204
            End Select

            'YES　NO
            Dim frm As New RetryPlot
            frm.lblTimes.Text = "（" & i + 1 & sItem
            frm.SetCheckRoller(IsRetryRoller)
            frm.ShowDialog(MDIForm1)

            If frm.isRoller Then
                IsRetryRoller = True
            Else
                IsRetryRoller = False
            End If

            If frm.FormDialogResult = RetryPlot.EnumDialogResult.Yes Then
                frm.Dispose()
                EfPlotCancel = False
                If Root = 0 Then
                    OutPlot()
                Else
                    OutPlotByLayer()
                End If
                i = i + 1
                EobjSetProp.SendProcess = "ReTry"

                If EfPlotCancel = True Then
                    Exit Do
                End If
            Else
                frm.Dispose()
                frm = Nothing
                Exit Do
            End If
            frm = Nothing
        Loop
        ReTry = True

    End Function

    ''' <summary>
    ''' Classifies the turn at point 2 of the three points held in ErTempX1..ErTempY3. It takes the
    ''' cross product of (P2-P1) and (P3-P2), then divides by the two segment lengths to get the
    ''' sine of the turn angle. Values below 0.15 in magnitude, about 8.6 degrees, count as straight
    ''' and return 0; otherwise the sign is returned. For example, (0,0), (1,0), (1,1) gives 1/(1*1)
    ''' = 1, so the result is 1. When either segment has zero length, the raw cross product is
    ''' tested instead.
    ''' </summary>
    Private Function Gaiseki() As Short

        Dim Kekka, len1, len2 As Single
        Kekka = (ErTempX2 - ErTempX1) * (ErTempY3 - ErTempY2) _
            - (ErTempX3 - ErTempX2) * (ErTempY2 - ErTempY1)
        len1 = CSng(System.Math.Sqrt(System.Math.Pow(ErTempX2 - ErTempX1, 2) + System.Math.Pow(ErTempY2 - ErTempY1, 2)))
        len2 = CSng(System.Math.Sqrt(System.Math.Pow(ErTempY3 - ErTempY2, 2) + System.Math.Pow(ErTempX3 - ErTempX2, 2)))
        If len1 * len2 <> 0 Then
            Kekka = Kekka / (len1 * len2)
        End If

        If System.Math.Abs(Kekka) < 0.15 Then Kekka = 0
        If Kekka = 0 Then
            Gaiseki = 0 '直線と判別
        ElseIf Kekka < 0 Then
            Gaiseki = -1
        Else
            Gaiseki = 1
        End If

    End Function

    ''' <summary>
    ''' Rotates the vector v from the centre to the tangent point by a quarter turn, 1.570795
    ''' radians, and leaves the point tangent point + rotated v in rTempX/rTempY. The positive angle
    ''' is used when the start point equals the tangent point; otherwise the negative angle is used.
    ''' For example, centre (0,0) and tangent point (1,0) give (1,-1) in the negative case and (1,1)
    ''' in the positive case.
    ''' </summary>
    Private Sub GetSessen(ByVal SitenX As Single, ByVal SitenY As Single, ByVal SettenX As Single, ByVal SettenY As Single, ByVal CenterX As Single, ByVal CenterY As Single)

        Dim StartToCenterX As Single '中心と始点との座標の差
        Dim StartToCenterY As Single '中心と始点との座標の差
        Dim SessenP1X As Single '接線の座標(半時計回り)
        Dim SessenP1Y As Single '接線の座標(半時計回り)
        Dim SessenP2X As Single '接線の座標(時計回り)
        Dim SessenP2Y As Single '接線の座標(時計回り)

        StartToCenterX = SettenX - CenterX
        StartToCenterY = SettenY - CenterY

        SessenP1X = Val(CStr(StartToCenterX * System.Math.Cos(-1.570795) - StartToCenterY * System.Math.Sin(-1.570795)))
        SessenP1Y = Val(CStr(StartToCenterX * System.Math.Sin(-1.570795) + StartToCenterY * System.Math.Cos(-1.570795)))

        SessenP2X = Val(CStr(StartToCenterX * System.Math.Cos(1.570795) - StartToCenterY * System.Math.Sin(1.570795)))
        SessenP2Y = Val(CStr(StartToCenterX * System.Math.Sin(1.570795) + StartToCenterY * System.Math.Cos(1.570795)))

        SessenP1X = SessenP1X + CenterX
        SessenP1Y = SessenP1Y + CenterY

        SessenP2X = SessenP2X + CenterX
        SessenP2Y = SessenP2Y + CenterY

        If SitenX = SettenX And SitenY = SettenY Then '閉じていた図形ならば
            rTempX = SessenP2X
            rTempY = SessenP2Y
        Else
            rTempX = SessenP1X
            rTempY = SessenP1Y
        End If

        ' rTemp holds centre + rotated vector here, so adding v moves it out from the tangent
        ' point by the radius.
        rTempX = rTempX + StartToCenterX
        rTempY = rTempY + StartToCenterY

    End Sub

    ' 再プロットを行う
    '
    ' 返り値:
    '   成功なら true、失敗なら false　失敗なら Err.Number にエラー番号
    '
    Public Function RePlot() As Boolean
        ' EfReTry is set before the milling branch too, so both paths see it.
        EfReTry = True

        RePlot = False
        Dim i As Short
        Dim Ccnt As Integer

        If EfMillingModel Then
            Return SerialPlotToMilling(True)
        End If

        Ccnt = 0
        i = 0
        ' ElCounter becomes the index of the last condition before the first one with Press 0. If
        ' the very first condition has Press 0, ElCounter is -1.
        Do
            If NowCondition(i).Press = 0 Then Exit Do
            i = i + 1
        Loop
        ElCounter = i - 1
        ' When CutCondSet fails, Err.Number is set to 2 and the function returns False.
        If Not CutCondSet() Then

            Err.Number = 2
        Else

            lMimCounter = 0 'ポインタのカウンタをクリア
            lTotalMim = 0 'ポインタの数
            ElTotalCutCounts = 1 'データ数のカウンタをクリア

            'データが含むポインタの数を数える
            ElGroupAdr = EtDataMemAdr.Sog 'メモリのトップアドレスを設定
            ' The first pass only totals element counts into lTotalMim and skips groups whose
            ' uiCount is -1. The loop relies on GetGroupData moving ElGroupAdr on to the next
            ' group, and to IntPtr.Zero after the last one.
            Do
                GetGroupData()
                If EtDrawDataGroup.uiCount <> -1 Then lTotalMim = lTotalMim + EtDrawDataGroup.uiCount
            Loop While ElGroupAdr <> IntPtr.Zero  'すべてのグループデータを分析する

            If EfTestComp Then EfTestBeforeAdr = True
            ElGroupAdr = EtDataMemAdr.Sog 'メモリのトップアドレスを設定
            Do
                GetGroupData()
                ElMimAdr = EtDrawDataGroup.Lpstart 'グループの中のポインタトップアドレス
                Dim errloop As Short = EtDrawDataGroup.uiCount
                ' The bound errloop is fixed when the loop starts, but i is advanced by
                ' ElSkipMimCounts inside it. With i 3 and ElSkipMimCounts 2, the next
                ' ElNowMimCounter is 6. The i <= uiCount test stops a skip from plotting past the
                ' group's end.
                For i = 1 To errloop

                    ElNowMimCounter = i
                    GetHeaderData()

                    ErEndX = 99999999.9999 'データセルにあるデータを読み込む
                    ErEndY = 99999999.9999

                    i = i + ElSkipMimCounts

                    If i <= EtDrawDataGroup.uiCount Then

                        ElDataAdr = EtDrawDataHeader.Lpstart 'データの真のアドレスを設定
                        If EfTestComp = True And EfTestBeforeAdr = False And lNowMimAdr = lTestMimAdr Then
                            Ccnt = Ccnt + 1
                            ' After the increment Ccnt is at least 1, so both branches call
                            ' PlotElement. Ccnt only counts how many times the test address was
                            ' matched.
                            If Ccnt <> 0 Then
                                If Not PlotElement() Then
                                    Err.Number = 2
                                    Exit Function
                                End If
                            End If
                        Else
                            If Not PlotElement() Then
                                Err.Number = 2
                                Exit Function
                            End If
                        End If
                    End If

                    ' A cancel returns at once with RePlot still False and Err.Number unchanged.
                    If EfPlotCancel = True Then
                        Exit Function
                    End If
                Next
            Loop While ElGroupAdr <> IntPtr.Zero  'すべてのグループデータを分析する

            RePlot = True

        End If
    End Function


    ' プロットの停止処理を行う
    '
    ' 返り値:
    '   成功なら true、失敗なら false
    '
    Public Function PlotAfter() As Boolean

        ''戻り値の初期化(失敗)
        PlotAfter = False
        'エラートラップを設定
        On Error GoTo IniError

        If EfFontFileOpen Then
            Call FontFileClose()
        End If

        If EfPlotterInitComp = True Then
            If PortClose() = False Then
                Exit Function
            End If
        End If

        EfNoCutMinR = False
        EfNoCutPen = False

        PlotAfter = True
        On Error GoTo 0
        Exit Function
        '
        'エラー処理
IniError:
        Exit Function

    End Function

    '環境設定を行う
    '
    Public Sub EnvSetup()

        ' Setup is shown modally and disposed once it closes.
        Setup.ShowDialog()
        Setup.Dispose()

    End Sub

    '速度文字列を作成する関数
    '   -   第２引数 sTool を参照型から値型に変更
    Public Sub MakeSpeedString(ByVal SpeedValue As Single, ByVal sTool As String)

        Dim Cnt As Integer
        Dim Dmax As Short
        Dim i As Short
        Dim SpeedData() As String


        SpeedData = New String(20) {}

        GetToken(CFGFileData.Command.SPEED, "%", SpeedData, Dmax)
        EsComBuf = SpeedData(0)
        For Cnt = 1 To Dmax - 1
            Select Case VB.Left(SpeedData(Cnt), 3)
                Case "S01"
                    EsComBuf = EsComBuf & CStr(SpeedValue)
                Case "Smm"
                    EsComBuf = EsComBuf & CStr(SpeedValue)
                Case "Scm"
                    EsComBuf = EsComBuf & CStr(SpeedValue * 0.1)
                Case "S02"
                    Select Case sTool
                        Case "CUT"
                            EsComBuf = EsComBuf & Str(getToolSPFromResID(NowCondition(ElCounter).PenNo))
                        Case "DRAW"
                            ' When ToolNameSelect is True, the SPID of the tool named 9001 is sent
                            ' instead of a slot number. If no tool matches, nothing is inserted.
                            If CFGFileData.Tool.ToolNameSelect = False Then
                                For i = 0 To 5
                                    ' The first slot holding the pen, 9001, is sent as a 1-based
                                    ' number. For example, EiTool(2) = 9001 sends "3".
                                    If EiTool(i) = 9001 Then
                                        EsComBuf = EsComBuf & CStr(i + 1)
                                        Exit For
                                    End If
                                Next
                            Else
                                For i = 0 To CFGFileData.Tool.NumberOfTool - 1
                                    If CFGFileData.Tool.ToolData(i).Name = 9001 Then
                                        EsComBuf = EsComBuf & CFGFileData.Tool.ToolData(i).SPID
                                        Exit For
                                    End If
                                Next
                            End If
                        Case "MINR"
                            ' MINR restarts EsComBuf from SpeedData(0), which discards text built
                            ' from earlier tokens. Str puts a leading space before a positive
                            ' value, so 150 becomes " 150".
                            EsComBuf = SpeedData(0) & Str(NowCutCondition_grdCondSet.MinSpeed)
                        Case "TRACE"
                            EsComBuf = EsComBuf & CFGFileData.Config.TraceSPID
                    End Select
            End Select
            EsComBuf = EsComBuf & VB.Right(SpeedData(Cnt), Len(SpeedData(Cnt)) - 3)
        Next
        ElNowSpeed = SpeedValue

    End Sub

    ''' <summary>
    ''' Expands the ZSPEED template and fills only the SPD placeholder. Unlike MakeSpeedString, it
    ''' records no current value.
    ''' </summary>
    Public Sub MakeZSpeedString(ByVal ZSpeedValue As Single)

        Dim Cnt As Integer
        Dim Dmax As Short
        Dim ZSpeedData() As String

        ZSpeedData = New String(20) {}

        GetToken(CFGFileData.Command.ZSPEED, "%", ZSpeedData, Dmax)
        EsComBuf = ZSpeedData(0)
        For Cnt = 1 To Dmax - 1
            Select Case VB.Left(ZSpeedData(Cnt), 3)
                Case "SPD" 'mm/s
                    EsComBuf = EsComBuf & CStr(ZSpeedValue)
            End Select
            EsComBuf = EsComBuf & VB.Right(ZSpeedData(Cnt), Len(ZSpeedData(Cnt)) - 3)
        Next

    End Sub

    ''' <summary>
    ''' Same sequence as PenPlotProc, but the pressure and speed come from INIFileData output
    ''' settings, and EfAllPen is not checked.
    ''' </summary>
    Private Sub AllPenPrep()

        MakePenSetStr("DRAW")
        PlotCtrl(EsComBuf)

        '刃圧文字列セット
        MakePressString(INIFileData.OutputSetting.AllPenOutputPress, "DRAW")
        PlotCtrl(EsComBuf)
        'スピード文字列セット
        MakeSpeedString(INIFileData.OutputSetting.AllPenOutputSpeed, "DRAW")
        PlotCtrl(EsComBuf)

    End Sub

    ' ヘッドを移動させる
    '
    ' 返り値:
    '   なし
    '
    Public Sub MoveHead()

        If jele3(Eizumenid).TomboInfoStruct.Tomboflag Then Exit Sub
        If MDIForm1.toggle_setting_menu.Text = My.Resources.str0721 Then
            Exit Sub

        End If

        Dim EtHeadOrgPoint As PointF
        Dim TmpStr As String

        TmpStr = EsMyDocFolder
        If Right(TmpStr, 1) = "\" Then
            TmpStr = Left(TmpStr, Len(TmpStr) - 1)
        End If

        Call CutterIn()

        If INIFileData.OutputSetting.EndHeadLocateFlag = False Then
            Exit Sub
        End If

        Dim mx, mh As Single
        mx = INIFileData.Plotter.UserWidth
        mh = INIFileData.Plotter.UserHeight

        Call SeekMinimam()
        ' Top is taken from EsMaxy and Bottom from EsMiniy, the values SeekMinimam leaves behind.
        EtMaxDataArea.rectLeft = EsMinix
        EtMaxDataArea.rectRight = EsMaxx
        EtMaxDataArea.Top = EsMaxy
        EtMaxDataArea.Bottom = EsMiniy

        ' Codes 0 to 3 pick corners of the mx by mh sheet, and the mapping differs by Origin. With
        ' Origin 0, code 1 gives (mx,0); with Origin 1, it gives (0,0). Code 5 is right and top of
        ' the data plus offsets, and any other code returns without moving. With an Origin other
        ' than 0 or 1, the point stays at (0,0).
        If CFGFileData.Config.Origin = 0 Then
            Select Case INIFileData.OutputSetting.EndHeadLocate
                Case 0
                    EtHeadOrgPoint.X = 0#
                    EtHeadOrgPoint.Y = 0#
                Case 2
                    EtHeadOrgPoint.X = 0#
                    EtHeadOrgPoint.Y = mh
                Case 3
                    EtHeadOrgPoint.X = mx
                    EtHeadOrgPoint.Y = mh
                Case 1
                    EtHeadOrgPoint.X = mx
                    EtHeadOrgPoint.Y = 0#
                Case 5
                    EtHeadOrgPoint.X = EtMaxDataArea.rectRight + INIFileData.OutputSetting.EndHeadLocateOffsetX + ErXoffset
                    EtHeadOrgPoint.Y = EtMaxDataArea.Top + INIFileData.OutputSetting.EndHeadLocateOffsetY + ErYoffset
                Case Else
                    Exit Sub

            End Select
        ElseIf CFGFileData.Config.Origin = 1 Then
            Select Case INIFileData.OutputSetting.EndHeadLocate
                Case 0
                    EtHeadOrgPoint.X = 0#
                    EtHeadOrgPoint.Y = mh
                Case 2
                    EtHeadOrgPoint.X = mx
                    EtHeadOrgPoint.Y = mh
                Case 3
                    EtHeadOrgPoint.X = mx
                    EtHeadOrgPoint.Y = 0#
                Case 1
                    EtHeadOrgPoint.X = 0#
                    EtHeadOrgPoint.Y = 0#
                Case 5
                    EtHeadOrgPoint.X = EtMaxDataArea.rectRight + INIFileData.OutputSetting.EndHeadLocateOffsetX + ErXoffset
                    EtHeadOrgPoint.Y = EtMaxDataArea.Top + INIFileData.OutputSetting.EndHeadLocateOffsetY + ErYoffset
                Case Else
                    Exit Sub

            End Select

        End If
        ' Clamps the point to the sheet. For example, code 5 with rectRight 800, offset 10 and
        ' ErXoffset 5 gives 815, which is cut to mx when mx is 600.
        If EtHeadOrgPoint.X > mx Then EtHeadOrgPoint.X = mx
        If EtHeadOrgPoint.Y > mh Then EtHeadOrgPoint.Y = mh

        If EtHeadOrgPoint.X < 0 Then EtHeadOrgPoint.X = 0
        If EtHeadOrgPoint.Y < 0 Then EtHeadOrgPoint.Y = 0


        Call PlotCtrl(CFGFileData.Command.CUTAREARELEASE) '外形を解除
        ' ZLengthSet leaves its command in EsComBuf, and the next line sends it.
        Call ZLengthSet(PZdownValue)
        PlotCtrl(EsComBuf)

        'ヘッドを移動する
        Call MakeMoveRectStr(EtHeadOrgPoint.X, EtHeadOrgPoint.Y, 0)
        PlotCtrl(EsComBuf)

    End Sub


    Public Sub VacuumOff()

        ' Pen up is sent before blower off, and only when EndBlowerOFF is set.
        If INIFileData.OutputSetting.EndBlowerOFF Then
            PlotCtrl(CFGFileData.Command.PENUP)
            PlotCtrl(CFGFileData.Command.BLOWEROFF)
        End If

    End Sub

    Public Sub VacuumON()

        If INIFileData.OutputSetting.StartBlowerON Then
            PlotCtrl(CFGFileData.Command.BLOWERON)
        End If

    End Sub

End Module

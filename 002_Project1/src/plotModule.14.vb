' Turns a linked list of drawing elements into plotter command strings and sends each one through
' PlotCtrl. It also builds the V-cut setup command, runs the end-of-job sequence, and emits
' reverse-cut and registration-mark cross commands. Everything passes through shared module state.
' Each command is assembled in EsComBuf from a CFG template split on "%". The first three
' characters of each token name a field, which is replaced by a computed value, and the rest of
' the token is appended unchanged. Element state (EtNowElement, EtDrawDataElement, the Ef* flags,
' SpEleCounter) is global, so the order of helper calls inside the element loop matters.
Option Strict Off
Option Explicit On

Imports Project1.ComClass
Imports netDxf
Imports System.Math
Imports System.Linq

Partial Module PlotModule

    '作業変数宣言


    Public Function OutPutElementData(ByVal plotElementPtr As IntPtr,
                               ByVal plotElementCount As Short,
                               ByVal outputCondition As Boolean) As Boolean
        ' Walks plotElementCount elements from plotElementPtr. For each element it applies offset
        ' and mirror correction and classifies it as pen, min-R or plus-cut. Pen elements are
        ' skipped. Cut conditions are sent once, and for splines the previous and next elements
        ' are prepared. For other elements the cut string is built and sent. Returns False as soon
        ' as any send or CutCondSet fails, and True otherwise, including after a cancel.
        Dim ls1 As Short
        Dim ls2 As Short
        Dim lsUiFlag As Short
        Dim ePtr As IntPtr
        Dim EtNowElement As DataElement


        ' Cleared before the loop so a divided-point flag left over from an earlier call cannot
        ' trigger extra output for the first element.
        EtDrawDataDiviCheckFlag = False

        ' ePtr advances through the list, while plotElementPtr stays unchanged because the last
        ' element wraps back to it when its "next" neighbour is fetched.
        ePtr = plotElementPtr

        ' Makes sure CutCondSet runs only once per call, at the first element that reaches the
        ' normal cutting branch while outputCondition is True.
        Dim condFlag As Boolean = False

        For ls2 = 1 To plotElementCount
            ' The same element is read three times without moving ePtr. Each global holds its own
            ' copy, which the start-point correction routines read separately.
            GetEle2(EtNowElement, ePtr) 'データー1エレメント取り出し
            GetEle2(EtDrawDataElement, ePtr) '切断開始点補正用

            GetEle2(EtDrawDataElementDivi, ePtr) '切断開始点補正用

            ' The next element is read into EtDrawDataNextElement before any offset is applied, so
            ' unlike the current element it stays uncorrected. ElDataAdr exposes the new position
            ' to other routines.
            ePtr = EtNowElement.Lpafter        '次のエレメントまでポインタ設定
            ElDataAdr = ePtr
            GetEle2(EtDrawDataNextElement, ePtr) '次のデータエレメントを取得
            'ポインターにオフセット量を足す
            OffsetHosei(EtNowElement)          '始点＆終点　オフセット補正
            OffsetHosei(EtDrawDataElement)    '切断開始点補正用

            ' Records the corrected start point before checkCombLineCommand runs; when
            ' pCombCheckFlag is set the previously stored values are kept.
            If Not pCombCheckFlag Then
                tmpX = EtDrawDataElement.X1
                tmpY = EtDrawDataElement.Y1

            End If
            Call checkCombLineCommand()


            '左右反転
            If INIFileData.OutputSetting.ReverseCut = True Then
                ' Mirroring comes after OffsetHosei, so it acts on already offset-corrected
                ' coordinates.
                Call TranseMirror(EtNowElement)                '始点＆終点座標変換(ミラー用）
                Call TranseMirror(EtDrawDataElement) '切断開始点補正用
            End If

            lsUiFlag = EtNowElement.Uiflag And 14		'必要なホスト補助機能のみ残す

            ' Flags are reset for every element. The checks run in priority order and the first
            ' that succeeds wins, so an element is never both pen and min-R. With EfAllPen set,
            ' all four stay False.
            EfMimR = False
            EfNowPen = False
            EfNowRoller = False
            EfPlusCut = False
            If EfAllPen = False Then
                If CheckOffset() = True Then
                    EfNowPen = True
                ElseIf CheckMinR() = True Then
                    EfMimR = True
                ElseIf CheckMinArc() = True Then
                    EfMimR = True
                ElseIf CheckPlusCut() = True Then
                    EfPlusCut = True
                End If
            End If

            ' MinRProcess runs once for a run of consecutive min-R elements: EfNoCutMinR stays
            ' True until the next normal element clears it and resends pen-up and cut conditions.
            If EfMimR = True Then          'if part 1
                If EfNoCutMinR = False Then 'if part 2
                    Call MinRProcess() 'MinR用コマンド生成処理
                    EfNoCutMinR = True
                End If                      'end part 2
            Else
                '数値制御
                If EfNowPen = True Then
                    ' Pen elements produce no output at all; the loop only pumps messages and
                    ' checks for cancel before moving on.
                    Application.DoEvents()
                    If EfPlotCancel = True Then Exit For
                    Continue For
                End If
                'ここを通るのは最小R,最大円が存在しない場合
                If (ls2 = 1 And outputCondition = True) Or (condFlag = False And outputCondition = True) Then
                    condFlag = True
                    If CutCondSet() = False Then Return False
                End If

            End If

            '2003/02/14 SPLINE対応
            'スプライン時の、データ保持ルーチン
            If plotElementCount <> 1 And EfNowPen = False And EfMimR = False Then
                'SPLINEポインター取り出し
                If EtNowElement.uiType = 6 And EbSplineValue = 0 Then
                    ' A type-6 element with EbSplineValue 0 starts a spline run at 1, and each
                    ' further type 5 or 6 adds one; the count decides below whether the whole list
                    ' is a single spline.
                    SpEleCounter = 1        '最初のSPLINE
                ElseIf EtNowElement.uiType = 6 Or EtNowElement.uiType = 5 Then
                    SpEleCounter = SpEleCounter + 1     '２つ目のSPLINE
                End If
                'MIM前データ生成-1 (RUN前の変数にデータが入る)
                If plotElementCount <> SpEleCounter And EfNowPen = False And EfMimR = False Then
                    If ls2 = 1 Then
                        '最初の一つ前の処理
                        If Not (EtNowElement.uiType = 5 Or (EtNowElement.uiType = 6 And EbSplineValue = 1)) Then
                            ' The previous element of the first one is found by walking forward
                            ' plotElementCount - 1 steps, i.e. the last element. For example, with
                            ' 4 elements: e1.Lpafter gives e2, then two more steps give e3 and e4.
                            GetMimData(EtNowElement.Lpafter, EtTemp2Element)
                            For ls1 = 1 To (plotElementCount - 2)
                                GetMimData(EtTemp2Element.Lpafter, EtTemp2Element)
                            Next
                            OffsetHosei(EtTemp2Element)
                        End If
                        '最初の始点データ保持
                        If EtNowElement.uiType = 6 And EbSplineValue = 0 Then EtSplineStartElement = EtNowElement
                    Else
                        '最初の一つ前の処理
                        If Not (EtNowElement.uiType = 5 Or (EtNowElement.uiType = 6 And EbSplineValue = 1)) Then
                            ' For later elements, the previous neighbour is simply the LpBefore
                            ' link, corrected with the same offset.
                            GetMimData(EtNowElement.LpBefore, EtTemp2Element)
                            OffsetHosei(EtTemp2Element)
                        End If
                        '始点データ更新処理
                        If EtNowElement.uiType = 6 And EbSplineValue = 0 Then EtSplineStartElement = EtNowElement

                    End If
                    '保持データと現在のデータは異なる
                    '最後のデータ〔終点〕
                    If ls2 = plotElementCount Then
                        ' The last element's "next" neighbour is the first element, so the contour
                        ' is treated as closed.
                        GetMimData(plotElementPtr, EtTempElement)
                        OffsetHosei(EtTempElement)
                    Else
                        '次のデータ
                        GetMimData(ePtr, EtTempElement)
                        '2002/07/18 補正加算追加
                        OffsetHosei(EtTempElement)
                    End If
                End If
            End If

            '2003/02/15 SPLINEのELEMENT入力
            If EtNowElement.uiType = 5 Or EtNowElement.uiType = 6 Then
                ' Both spline element types feed their points to SplineValueSet before any output
                ' decision.
                Call SplineValueSet()
            End If

            'スタートエンド補正を行う
            If plotElementCount <> 1 Then
                ' Start/end correction is skipped for single-element lists, pen output and a list
                ' that is entirely one spline run.
                If EfAllPen = False And EfNowPen = False Then
                    If plotElementCount <> SpEleCounter Then
                        Call StartEndHosei()
                    End If
                End If
            End If

            '2003/02/14 SPLINE対応
            'SPLINEは以下の処理はパスする
            If (EtNowElement.uiType = 5) Or _
                  ((EtNowElement.uiType = 6) And (EbSplineValue = 0)) Then

            Else
                '最小円フラグが立っていて、かつ最小R,適正ペンでない場合
                If (EfNoCutMinR = True Or EfNoCutPen = True) And EfMimR = False And EfNowPen = False Then
                    ' Leaving a min-R or pen stretch: the pen is lifted and cut conditions are
                    ' resent before normal cutting resumes.
                    EfNoCutMinR = False
                    EfNoCutPen = False
                    If PlotCtrl(CFGFileData.Command.PENUP) = False Then Return False
                    If CutCondSet() = False Then Return False
                End If


                '(以下の条件で　新切込量をつける)
                'if(ペンでない)and(最小Rでない)and(回転ローラでないor再送フラグがたっている)or始点
                If (EfNowPen = False And EfMimR = False And EfNowRoller = False) Or (EfNowRoller = True And IsRetryRoller = True) Or (lCutTotalCounter = 0) Then
                    '↓結果を切込送りコマンドでつなげたもの
                    Call MakePlotString()

                    ' In the milling model the string goes to PlotCtrlToMilling, and PlusCutCirCle
                    ' is never called there. In the plotter path it is added only when
                    ' lCutTotalCounter equals ElTotalCutCounts - 1.
                    If EsComBuf <> "" Then
                        If MillingPlotModule.EfMillingModel = True And MillingPlotModule.MillingCutCondisionOutput = True Then
                            If PlotCtrlToMilling(EsComBuf) = False Then Return False
                        Else
                            If PlotCtrl(EsComBuf) = False Then Return False
                            If EfPlusCut = True Then
                                If lCutTotalCounter = ElTotalCutCounts - 1 Then
                                    PlusCutCirCle(EsComBuf)
                                End If
                            End If
                        End If

                    End If
                    ' A divided-point element gets a second command string, which always goes to
                    ' PlotCtrl even in milling mode. The flag is cleared afterwards so the next
                    ' element starts clean.
                    If EtDrawDataDiviCheckFlag = True Then
                        '↓結果を切込送りコマンドでつなげたもの
                        Call MakePlotStringDivi()     '点分割時の出力文字列生成関数

                        If EsComBuf <> "" Then
                            If PlotCtrl(EsComBuf) = False Then Return False
                            If EfPlusCut = True Then
                                If lCutTotalCounter = ElTotalCutCounts - 1 Then
                                    PlusCutCirCle(EsComBuf)
                                End If
                            End If
                        End If
                        EtDrawDataDiviCheckFlag = False
                    End If
                End If
            End If
            ' Messages are pumped after each element so the UI can set EfPlotCancel. A cancel
            ' leaves the loop and the function still returns True.
            Application.DoEvents()
            If EfPlotCancel = True Then Exit For
        Next

        Return True
    End Function

    ''' <summary>
    ''' Finds the cutter row for the current condition's CutNo and reads its V-cut minimum length
    ''' cell through Val. The numeric result is converted to the String return type because Option
    ''' Strict is off.
    ''' </summary>
    Private Function VCutMinLng() As String
            Dim ls As Short
            Dim obj As Object

        ls = FindCutter(NowCondition(ElCounter).CutNo)
        obj = Val(CondSet.grdPEN(CondSet.grdPEN_VCUTMINLENGTH_Column.Index, ls).Value)
        VCutMinLng = obj

    End Function

    ''' <summary>
    ''' Builds the VSET command for the current element into EsComBuf without sending it. When
    ''' MakeCutPreviewCommand is set, a "CUT" pen-set command is built and sent first, which
    ''' overwrites EsComBuf beforehand.
    ''' </summary>
    Public Sub VCutConditionSet()
            Dim lsVDirVal As Short
            Dim strCommand() As String
            Dim x As Integer
            Dim nCount As Short

        ReDim strCommand(20)

        'SPLINE率の決定のコマンドを追加
        If MakeCutPreviewCommand = True Then
            'SPL,SPV,NRBの直前にVCUTPLの設定を加える
            Call MakePenSetStr("CUT")
            Call PlotCtrl(EsComBuf)
        End If

            ' The first token is the literal prefix that comes before the first "%" field code.
            Call GetToken(CFGFileData.Command.VSET, "%", strCommand, nCount)
        EsComBuf = strCommand(0)

        For x = 1 To nCount - 1
            ' WAY sends 0 for a line (UiVCut 0), 1 for a CW arc and 2 for a CCW arc. Str adds a
            ' leading space for non-negative values, so the result reads " 1".
            Select Case Left(strCommand(x), 3)
                Case "WAY"
                    If EtDrawDataElement.UiVCut = 0 Then             '線分
                        lsVDirVal = 0
                    ElseIf EtDrawDataElement.UiVCut = 1 Then
                        '円弧
                        If NowCutCondition_grdCondSet.vDirFlag = False Then  'CWのとき
                            lsVDirVal = 1
                        ElseIf NowCutCondition_grdCondSet.vDirFlag = True Then   'CCW
                            lsVDirVal = 2
                        End If
                    End If
                    EsComBuf = EsComBuf & Str(lsVDirVal)
                Case "LRP"
                    EsComBuf = EsComBuf & Str(1)
                ' DWN, D10 and D20 send VUncut scaled by 1, 10 and 100 and rounded by F0. For
                ' example, VUncut 0.42 gives "0", "4" and "42".
                Case "DWN"
                    EsComBuf = EsComBuf & NowCondition(ElCounter).VUncut.ToString("F0")
                Case "D10"
                    EsComBuf = EsComBuf & (NowCondition(ElCounter).VUncut * 10).ToString("F0")
                Case "D20"
                    EsComBuf = EsComBuf & (NowCondition(ElCounter).VUncut * 100).ToString("F0")
                ' FLD sends the same VOffset for lines and arcs; when UiVCut is neither 0 nor 1,
                ' nothing is inserted for this field.
                Case "FLD"
                    If EtDrawDataElement.UiVCut = 0 Then
                        EsComBuf = EsComBuf & NowCondition(ElCounter).VOffset.ToString("F0")
                    ElseIf EtDrawDataElement.UiVCut = 1 Then
                        EsComBuf = EsComBuf & NowCondition(ElCounter).VOffset.ToString("F0")
                    End If
                ' When the fold setting for this element kind is 0 (single-way for lines,
                ' double-way for arcs), -999 is sent instead of the scaled offset; Str(-999) has
                ' no leading space.
                Case "F10"
                    If EtDrawDataElement.UiVCut = 0 Then
                        If NowCutCondition_grdCondSet.vCutFoldSingleWay = 0.0 Then
                            EsComBuf = EsComBuf & Str(-999)
                        Else
                            EsComBuf = EsComBuf & (NowCondition(ElCounter).VOffset * 10).ToString("F0")
                        End If
                    ElseIf EtDrawDataElement.UiVCut = 1 Then
                        If NowCutCondition_grdCondSet.vCutFoldDoubleWay = 0.0 Then
                            EsComBuf = EsComBuf & Str(-999)
                        Else
                            EsComBuf = EsComBuf & (NowCondition(ElCounter).VOffset * 10).ToString("F0")
                        End If
                    End If
                Case "F20"
                    If EtDrawDataElement.UiVCut = 0 Then
                        If NowCutCondition_grdCondSet.vCutFoldSingleWay = 0.0 Then
                            EsComBuf = EsComBuf & Str(-999)
                        Else
                            EsComBuf = EsComBuf & (NowCondition(ElCounter).VOffset * 100).ToString("F0")
                        End If
                    ElseIf EtDrawDataElement.UiVCut = 1 Then
                        If NowCutCondition_grdCondSet.vCutFoldDoubleWay = 0.0 Then
                            EsComBuf = EsComBuf & Str(-999)
                        Else
                            EsComBuf = EsComBuf & (NowCondition(ElCounter).VOffset * 100).ToString("F0")
                        End If
                    End If
                Case "S10"
                    EsComBuf = EsComBuf & (NowCutCondition_grdCondSet.vTheta * 10).ToString("F0")
            End Select
            ' Whatever follows the three-character code in the token is appended verbatim, so
            ' separators written in the template are kept.
            EsComBuf = EsComBuf & Right(strCommand(x), Len(strCommand(x)) - 3)
        Next

    End Sub

    ''' <summary>
    ''' Returns False only when the plotter was not initialised and PlotPrep fails. A cancel returns
    ''' True before the Sending form is released and the port is closed. Otherwise it returns True,
    ''' and the PortClose result does not change that.
    ''' </summary>
    Public Function BackCutMode() As Boolean
        'NC品番初期化 (この関数は、カット実行のとき一番最初に呼ばれる関数)
        EbSplineValue = 0
        '(2003/07/09 押し切り位置制御でＥ３突っ込む)
        ElNowToolNo = 0

        Dim i As Boolean
        'プロッタの初期設定関数（ポート１の設定の設定）
        i = False     '、プロッタが接続されなかった時はこのまま抜ける

        If EfPlotterInitComp = False Then
            If PlotPrep() = False Then
                Return i
            End If

        End If

        Call Scaling() '  倍率で  乗じる関数

        ' Registration-mark crosses are cut only in non-edge mode with reverse cutting enabled,
        ' before the reverse-cut command is sent.
        If INIFileData.OutputSetting.EdgeFlag = False Then
            If INIFileData.OutputSetting.ReverseCut Then Call TomboCrossCut()
        End If


        ' An argument of 0 selects the front-side reverse-cut command.
        Call JECommandAdd(0)

        Call JRCommandAdd()

        Call VacuumOff()

        If EfPlotCancel Then Return True

        My.Forms.Sending = Nothing
        Call Application.DoEvents()
        i = True
        If EfPlotterInitComp = True Then
            If INIFileData.OutputSetting.EdgeFlag = False Then
                If PortClose() = False Then
                End If
            Else
            End If
        Else

        End If

        Return i
    End Function

    ''' <summary>
    ''' Acts only when the current drawing has its mark flag set. BackCut 0 fills the REVERSECUTFRO
    ''' template, and BackCut 1 sends REVERSECUTREV unchanged. Any other value sends nothing and
    ''' leaves EsComBuf as it was.
    ''' </summary>
    Public Sub JECommandAdd(BackCut As Single)
            Dim x As Short
            Dim nCount As Short
            Dim strCommand(20) As String, text As String

        'R 反転取消しコマンド　追加
        'B 折り返しコマンド　追加(反転取消しコマンドの例外)

        If jele3(Eizumenid).TomboInfoStruct.Tomboflag Then
            If BackCut = 0 Then

                Call GetToken(CFGFileData.Command.REVERSECUTFRO, "%", strCommand, nCount)
                EsComBuf = strCommand(0)

                For x = 1 To nCount - 1
                    text = Left(strCommand(x), 3)
                    Select Case text
                        Case "DIR"
                            ' Direction 0 inserts "10" and direction 1 inserts "11"; any other
                            ' direction inserts nothing into the DIR field.
                            If INIFileData.OutputSetting.ReverseCutDirection = 0 Then
                                EsComBuf = EsComBuf & "10"
                            ElseIf INIFileData.OutputSetting.ReverseCutDirection = 1 Then
                                EsComBuf = EsComBuf & "11"
                            End If
                    End Select
                    EsComBuf = EsComBuf & Right(strCommand(x), Len(strCommand(x)) - 3)
                Next
                Call PlotCtrl(EsComBuf)
            ElseIf BackCut = 1 Then
                EsComBuf = CFGFileData.Command.REVERSECUTREV
                Call PlotCtrl(EsComBuf)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sends eight LINE commands, two diagonals per mark, drawing an X of ±5 units around each
    ''' corner of the WK_HL by WK_VR area. The corners are (WK_HL, 0), the origin, (0, WK_VR) and
    ''' (WK_HL, WK_VR). Each coordinate is scaled by ErMultiple and rounded to 0.1 through CInt(v *
    ''' 10) / 10.
    ''' </summary>
    Public Sub TomboCrossCut()

        Dim x As Short
        Dim nCount As Short
        Dim strCommand(20) As String

        EsComBuf = ""

        '以下のX:apr_m.WK_Hl,apr_m,WK_VRは有効切断幅で切断位置は　裏抜け矯正のため左右上下1cm引く

        'X コマンドを生成
        Call GetToken(CFGFileData.Command.LINE, "%", strCommand, nCount)
        EsComBuf = strCommand(0)
        For x = 1 To nCount - 1

            Select Case Left(strCommand(x), 3)
                Case "X01"
                    ' For example, WK_HL 200 and ErMultiple 1.5 give (205 * 1.5 * 10) = 3075, then
                    ' /10 gives 307.5, sent as " 307.5".
                    EsComBuf = EsComBuf & Str(CInt((jele3(Eizumenid).WK_HL + 5) * ErMultiple * 10) / 10)
                Case "Y01"
                    EsComBuf = EsComBuf & Str(CInt((5 * ErMultiple) * 10) / 10)
                Case "X02"
                    EsComBuf = EsComBuf & Str(CInt((jele3(Eizumenid).WK_HL - 5) * ErMultiple * 10) / 10)
                Case "Y02"
                    EsComBuf = EsComBuf & Str(CInt((-5 * ErMultiple) * 10) / 10)
            End Select
            EsComBuf = EsComBuf & Right(strCommand(x), Len(strCommand(x)) - 3)
        Next x
        Call PlotCtrl(EsComBuf)
        ' The second stroke mirrors the first in X, giving the other diagonal of the mark at
        ' (WK_HL, 0).
        EsComBuf = strCommand(0)
        For x = 1 To nCount - 1

            Select Case Left(strCommand(x), 3)
                Case "X01"
                    EsComBuf = EsComBuf & Str(CInt((jele3(Eizumenid).WK_HL - 5) * ErMultiple * 10) / 10)
                Case "Y01"
                    EsComBuf = EsComBuf & Str(CInt((5 * ErMultiple) * 10) / 10)
                Case "X02"
                    EsComBuf = EsComBuf & Str(CInt((jele3(Eizumenid).WK_HL + 5) * ErMultiple * 10) / 10)
                Case "Y02"
                    EsComBuf = EsComBuf & Str(CInt((-5 * ErMultiple) * 10) / 10)
            End Select
            EsComBuf = EsComBuf & Right(strCommand(x), Len(strCommand(x)) - 3)

        Next x
        Call PlotCtrl(EsComBuf)
        ' The pair of strokes that follows marks the origin corner.
        EsComBuf = strCommand(0)
        For x = 1 To nCount - 1

            Select Case Left(strCommand(x), 3)
                Case "X01"
                    EsComBuf = EsComBuf & Str(CInt((5 * ErMultiple) * 10) / 10)
                Case "Y01"
                    EsComBuf = EsComBuf & Str(CInt((5 * ErMultiple) * 10) / 10)
                Case "X02"
                    EsComBuf = EsComBuf & Str(CInt((-5 * ErMultiple) * 10) / 10)
                Case "Y02"
                    EsComBuf = EsComBuf & Str(CInt((-5 * ErMultiple) * 10) / 10)
            End Select
            EsComBuf = EsComBuf & Right(strCommand(x), Len(strCommand(x)) - 3)

        Next x
        Call PlotCtrl(EsComBuf)
        EsComBuf = strCommand(0)
        For x = 1 To nCount - 1

            Select Case Left(strCommand(x), 3)
                Case "X01"
                    EsComBuf = EsComBuf & Str(CInt((-5 * ErMultiple) * 10) / 10)
                Case "Y01"
                    EsComBuf = EsComBuf & Str(CInt((5 * ErMultiple) * 10) / 10)
                Case "X02"
                    EsComBuf = EsComBuf & Str(CInt((5 * ErMultiple) * 10) / 10)
                Case "Y02"
                    EsComBuf = EsComBuf & Str(CInt((-5 * ErMultiple) * 10) / 10)
            End Select
            EsComBuf = EsComBuf & Right(strCommand(x), Len(strCommand(x)) - 3)

        Next x
        Call PlotCtrl(EsComBuf)
        ' These two strokes mark the (0, WK_VR) corner.
        EsComBuf = strCommand(0)
        For x = 1 To nCount - 1

            Select Case Left(strCommand(x), 3)
                Case "X01"
                    EsComBuf = EsComBuf & Str(CInt((5 * ErMultiple) * 10) / 10)
                Case "Y01"
                    EsComBuf = EsComBuf & Str(CInt((jele3(Eizumenid).WK_VR + 5) * ErMultiple * 10) / 10)
                Case "X02"
                    EsComBuf = EsComBuf & Str(CInt((-5 * ErMultiple) * 10) / 10)
                Case "Y02"
                    EsComBuf = EsComBuf & Str(CInt((jele3(Eizumenid).WK_VR - 5) * ErMultiple * 10) / 10)
            End Select
            EsComBuf = EsComBuf & Right(strCommand(x), Len(strCommand(x)) - 3)

        Next x
        Call PlotCtrl(EsComBuf)
        EsComBuf = strCommand(0)
        For x = 1 To nCount - 1

            Select Case Left(strCommand(x), 3)
                Case "X01"
                    EsComBuf = EsComBuf & Str(CInt((-5 * ErMultiple) * 10) / 10)
                Case "Y01"
                    EsComBuf = EsComBuf & Str(CInt((jele3(Eizumenid).WK_VR + 5) * ErMultiple * 10) / 10)
                Case "X02"
                    EsComBuf = EsComBuf & Str(CInt((5 * ErMultiple) * 10) / 10)
                Case "Y02"
                    EsComBuf = EsComBuf & Str(CInt((jele3(Eizumenid).WK_VR - 5) * ErMultiple * 10) / 10)
            End Select
            EsComBuf = EsComBuf & Right(strCommand(x), Len(strCommand(x)) - 3)

        Next x
        Call PlotCtrl(EsComBuf)
        ' The last two strokes mark the (WK_HL, WK_VR) corner.
        EsComBuf = strCommand(0)
        For x = 1 To nCount - 1

            Select Case Left(strCommand(x), 3)
                Case "X01"
                    EsComBuf = EsComBuf & Str(CInt((jele3(Eizumenid).WK_HL + 5) * ErMultiple * 10) / 10)
                Case "Y01"
                    EsComBuf = EsComBuf & Str(CInt((jele3(Eizumenid).WK_VR + 5) * ErMultiple * 10) / 10)
                Case "X02"
                    EsComBuf = EsComBuf & Str(CInt((jele3(Eizumenid).WK_HL - 5) * ErMultiple * 10) / 10)
                Case "Y02"
                    EsComBuf = EsComBuf & Str(CInt((jele3(Eizumenid).WK_VR - 5) * ErMultiple * 10) / 10)
            End Select
            EsComBuf = EsComBuf & Right(strCommand(x), Len(strCommand(x)) - 3)

        Next x
        Call PlotCtrl(EsComBuf)
        EsComBuf = strCommand(0)
        For x = 1 To nCount - 1
            Select Case Left(strCommand(x), 3)
                Case "X01"
                    EsComBuf = EsComBuf & Str(CInt((jele3(Eizumenid).WK_HL - 5) * ErMultiple * 10) / 10)
                Case "Y01"
                    EsComBuf = EsComBuf & Str(CInt((jele3(Eizumenid).WK_VR + 5) * ErMultiple * 10) / 10)
                Case "X02"
                    EsComBuf = EsComBuf & Str(CInt((jele3(Eizumenid).WK_HL + 5) * ErMultiple * 10) / 10)
                Case "Y02"
                    EsComBuf = EsComBuf & Str(CInt((jele3(Eizumenid).WK_VR - 5) * ErMultiple * 10) / 10)
            End Select
            EsComBuf = EsComBuf & Right(strCommand(x), Len(strCommand(x)) - 3)
        Next x
        Call PlotCtrl(EsComBuf)

    End Sub

End Module

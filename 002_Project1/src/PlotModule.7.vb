' Builds plotter command strings for tombo detection and correction, tombo copy, starting pressure
' and per-head theta angles, and sends each one through PlotCtrl. Every routine writes into the
' shared EsComBuf. Each reads the current drawing through jele3(Eizumenid), configuration from
' CFGFileData and INIFileData, and the active cut condition. Most commands come from a
' '%'-separated template split by GetToken: the first piece is copied as is, and each later piece
' starts with a three-letter key whose value replaces it, followed by literal text that is kept.
' Free tombo detection builds its command by hand instead, and passes the mark coordinates through
' MgFreeTomboSort in unmanaged memory to get their order.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

Partial Module PlotModule

    ''' <summary>
    ''' Chooses one of three command shapes. MGL-IIIC with ordinary tombos gets a fixed
    ''' comma-separated camera command. Other command types get two template commands, scale
    ''' correction then recognition motion. Free tombos get a camera command carrying the sorted
    ''' coordinates of every mark.
    ''' </summary>
    Public Sub sendTomboHoseiCmd()
        ' buff1Points carries the free tombo X,Y pairs into MgFreeTomboSort, and buff2Points
        ' receives the sorted pairs back; both keep X at even and Y at odd indices of point.
        Dim buff1Points As MgPOINTINFO = Nothing      ' フリーパンチ点構造体
        Dim buff2Points As MgPOINTINFO = Nothing      ' フリーパンチ点構造体
        ' Serves as an 8-byte scratch value: its Marshal.SizeOf gives the stride for walking
        ' doubles in unmanaged memory, and it holds each raw 64-bit read.
        Dim lngMAXMOVEY As Long
        Dim RecCnt1 As Short
        Dim RecCnt2 As Short
        Dim WuffCount As Short
        Dim returnFreeSort As IntPtr
        Dim returnFreeSort2 As IntPtr
        Dim readPtr As IntPtr
        Dim returnDbl As Double
        ' Holds the template pieces from GetToken; RecCnt1 receives the piece count that the loops
        ' walk.
        Dim s1(20) As String

        '検出許可のあるコマンドを与える

        If jele3(Eizumenid).TomboInfoStruct.FreeTomboflag = False Then

            ' Only MGL-IIIC gets the single hand-built camera command; other command types are
            ' driven through the TOMBODISTANCE and TOMBORECOGNITION templates.
            If CFGFileData.Config.CommandType = "MGL-IIIC" Then

                'カメラによるトンボ認識コマンドを与える
                EsComBuf = CFGFileData.Command.TOMBORECOGNITIONCAMERA

                '位置フラグ（常に0）
                EsComBuf = EsComBuf & "0"
                EsComBuf = EsComBuf & ","

                'トンボのパターンによって抜くコードを選択
                If pBackCutModeFlag = False Then
                    '通常加工
                    If jele3(Eizumenid).TomboInfoStruct.TomboType = 0 Then
                        ' TomboType 0, 3 and 2 map to codes 0, 1 and 2. Any other type appends
                        ' nothing, so the field stays empty between its commas. Back-cut mode
                        ' skips this choice and always sends 2.
                        EsComBuf = EsComBuf & "0" '0:通常認識
                    ElseIf jele3(Eizumenid).TomboInfoStruct.TomboType = 3 Then
                        EsComBuf = EsComBuf & "1" '1:フリー認識
                    ElseIf jele3(Eizumenid).TomboInfoStruct.TomboType = 2 Then
                        EsComBuf = EsComBuf & "2" '2:R.C.I
                    End If
                Else
                    '逆打ち
                    EsComBuf = EsComBuf & "2" '2:R.C.I
                End If
                EsComBuf = EsComBuf & ","


                'マッチングレベルは10固定
                EsComBuf = EsComBuf & "10"
                EsComBuf = EsComBuf & ","
                '１点目の移動量
                EsComBuf = EsComBuf & INIFileData.OutputSetting.TomboSearchPosFirst
                EsComBuf = EsComBuf & ","
                '２点目以降の移動量
                EsComBuf = EsComBuf & INIFileData.OutputSetting.TomboSearchPosAfter
                EsComBuf = EsComBuf & ","
                'トンボ確認点数は0点
                EsComBuf = EsComBuf & "0"
                EsComBuf = EsComBuf & ","
                'トンボ確認最大許容差は0ミクロン
                EsComBuf = EsComBuf & "0"
                EsComBuf = EsComBuf & ","
                ' The size-adjust field is 1 when TomboSizeAdjust is on and 0 otherwise; the same
                ' flag feeds the ADJ key of the template path and the free tombo command.
                If (INIFileData.OutputSetting.TomboSizeAdjust = False) Then
                    EsComBuf = EsComBuf & "0"
                Else
                    EsComBuf = EsComBuf & "1"
                End If
                EsComBuf = EsComBuf & ","
                EsComBuf = EsComBuf & "0"
                EsComBuf = EsComBuf & ","
                EsComBuf = EsComBuf & "0"
                EsComBuf = EsComBuf & ","
                ' WK_HL and WK_VR are scaled by ErMultiple and rounded to one decimal. With WK_HL
                ' 123.456 and ErMultiple 1, 1234.56 rounds to 1235 and divides to 123.5. Str
                ' prefixes non-negative numbers with a space, so the field reads " 123.5". CInt
                ' rounds exact halves to even.
                EsComBuf = EsComBuf & Str(CInt(jele3(Eizumenid).WK_HL * ErMultiple * 10.0F) / 10)                'Mod
                EsComBuf = EsComBuf & ","
                EsComBuf = EsComBuf & Str(CInt(jele3(Eizumenid).WK_VR * ErMultiple * 10.0F) / 10)                'Mod
                ' The semicolon closes the command before it goes to PlotCtrl.
                EsComBuf = EsComBuf & ";"

                'コマンドチェックサムを付加してコマンド送信
                PlotCtrl(EsComBuf)
            Else
                'コマンドを切り出し
                Call GetToken(CFGFileData.Command.TOMBODISTANCE, "%", s1, RecCnt1)

                'カメラによる入力スケール補正をⅡS,MGL-Ⅱなどは送る(ベンダー要請)
                EsComBuf = s1(0)
                ' Every piece after the first loses its first three characters, whether or not
                ' they match a key. A piece "WKH," would become " 123.5,", while a piece with an
                ' unknown key keeps only the text after its key.
                For RecCnt2 = 1 To RecCnt1 - 1
                    Select Case Microsoft.VisualBasic.Left(s1(RecCnt2), 3)
                        Case "WKH"
                            EsComBuf = EsComBuf & Str(CInt(jele3(Eizumenid).WK_HL * ErMultiple * 10.0F) / 10)
                        Case "WKV"
                            EsComBuf = EsComBuf & Str(CInt(jele3(Eizumenid).WK_VR * ErMultiple * 10.0F) / 10)
                        Case "ADJ"
                            If (INIFileData.OutputSetting.TomboSizeAdjust = False) Then
                                EsComBuf = EsComBuf & "0"
                            Else
                                EsComBuf = EsComBuf & "1"
                            End If

                    End Select
                    EsComBuf = EsComBuf & Microsoft.VisualBasic.Right(s1(RecCnt2), Len(s1(RecCnt2)) - 3)
                Next
                ' The scale correction command is sent before the recognition motion command, each
                ' in its own PlotCtrl call.
                PlotCtrl(EsComBuf)


                'MGL-Ⅱ、ⅡS,MGL-Ⅲはトンボ認識コマンドの変わりに動作命令を送る(ベンダー要請)
                'コマンドを切り出し
                Call GetToken(CFGFileData.Command.TOMBORECOGNITION, "%", s1, RecCnt1)


                ' The second GetToken refills s1 and overwrites RecCnt1, so nothing from the
                ' distance template carries over.
                EsComBuf = s1(0)

                For RecCnt2 = 1 To RecCnt1 - 1
                    Select Case Microsoft.VisualBasic.Left(s1(RecCnt2), 3)
                        ' TFR and TSR insert the first-point and later-point search distances as
                        ' plain text from the settings.
                        Case "TFR"
                            EsComBuf = EsComBuf & INIFileData.OutputSetting.TomboSearchPosFirst
                        Case "TSR"
                            EsComBuf = EsComBuf & INIFileData.OutputSetting.TomboSearchPosAfter
                    End Select
                    EsComBuf = EsComBuf & Microsoft.VisualBasic.Right(s1(RecCnt2), Len(s1(RecCnt2)) - 3)
                Next
                PlotCtrl(EsComBuf)


            End If
        Else
            'カメラによるトンボ認識コマンドを与える
            EsComBuf = CFGFileData.Command.TOMBORECOGNITIONCAMERA

            '位置フラグ（常に1）
            EsComBuf = EsComBuf & "1"
            EsComBuf = EsComBuf & ","

            '範囲指定　（常に4）
            EsComBuf = EsComBuf & "4"
            EsComBuf = EsComBuf & ","

            'マッチングレベルは10固定
            EsComBuf = EsComBuf & "10"
            EsComBuf = EsComBuf & ","

            '全体トンボ数
            EsComBuf = EsComBuf & jele3(Eizumenid).TomboInfoStruct.FreeTomboCount
            ' FreeTomboCount fills both the total and the detected-count fields.
            EsComBuf = EsComBuf & ","
            '検出トンボ数
            EsComBuf = EsComBuf & jele3(Eizumenid).TomboInfoStruct.FreeTomboCount
            EsComBuf = EsComBuf & ","
            'トンボ確認最大許容差は0ミクロン
            EsComBuf = EsComBuf & "0"
            EsComBuf = EsComBuf & ","
            EsComBuf = EsComBuf & "0"
            EsComBuf = EsComBuf & ","

            If (INIFileData.OutputSetting.TomboSizeAdjust = False) Then
                EsComBuf = EsComBuf & "0"
            Else
                EsComBuf = EsComBuf & "1"
            End If
            EsComBuf = EsComBuf & ","
            EsComBuf = EsComBuf & "0"
            EsComBuf = EsComBuf & ","
            EsComBuf = EsComBuf & "0"
            EsComBuf = EsComBuf & ","
            ' No comma follows WK_VR here, because the coordinate loop below starts each value
            ' with its own comma.
            EsComBuf = EsComBuf & Str(CInt(jele3(Eizumenid).WK_HL * ErMultiple * 10.0F) / 10)                'Mod
            EsComBuf = EsComBuf & ","
            EsComBuf = EsComBuf & Str(CInt(jele3(Eizumenid).WK_VR * ErMultiple * 10.0F) / 10)                'Mod

            '2015.09.14 Add Start-----------------------------------------------------------------------------------
            '---------------------------------------------------------------------------------------------
            ReDim Preserve buff1Points.point(4000)
            ' Both point arrays grow to 4001 slots, room for 2000 interleaved X,Y pairs, so
            ' FreeTomboCount must stay at or below 2000.
            ReDim Preserve buff2Points.point(4000)
            ' number is set to the pair count in both buffers; slots past the last pair stay 0.
            buff1Points.number = jele3(Eizumenid).TomboInfoStruct.FreeTomboCount
            WuffCount = 0
            For RecCnt2 = 0 To jele3(Eizumenid).TomboInfoStruct.FreeTomboCount - 1
                buff1Points.point(WuffCount) = jele3(Eizumenid).TomboInfoStruct.FreeTomboSet(RecCnt2).X
                buff1Points.point(WuffCount + 1) = jele3(Eizumenid).TomboInfoStruct.FreeTomboSet(RecCnt2).Y
                WuffCount = WuffCount + 2
            Next
            buff2Points.number = jele3(Eizumenid).TomboInfoStruct.FreeTomboCount
            WuffCount = 0
            For RecCnt2 = 0 To jele3(Eizumenid).TomboInfoStruct.FreeTomboCount - 1
                ' The output buffer starts with zeroed coordinates for the same number of pairs.
                buff2Points.point(WuffCount) = 0
                buff2Points.point(WuffCount + 1) = 0
                WuffCount = WuffCount + 2
            Next

            ' 構造体メモリ確保
            returnFreeSort = Marshal.AllocHGlobal(Marshal.SizeOf(buff1Points))
            returnFreeSort2 = Marshal.AllocHGlobal(Marshal.SizeOf(buff2Points))

            ' 構造体をマーシャリングする
            Marshal.StructureToPtr(buff1Points, returnFreeSort, False)
            Marshal.StructureToPtr(buff2Points, returnFreeSort2, False)

            ' フリー点図処理順ソート関数呼び出し
            MgFreeTomboSort(returnFreeSort, returnFreeSort2)
            ' データが格納されている構造体のポインタを移動
            readPtr = returnFreeSort2 + Marshal.SizeOf(lngMAXMOVEY)
            ' ポインタをバイト数で移動する
            For RecCnt2 = 0 To jele3(Eizumenid).TomboInfoStruct.FreeTomboCount * 2 - 1

                ' Each 64-bit read is reinterpreted bit for bit as a Double, not converted
                ' numerically. It is written back into buff2Points in the same interleaved order.
                lngMAXMOVEY = Marshal.ReadInt64(readPtr)
                returnDbl = BitConverter.Int64BitsToDouble(lngMAXMOVEY)
                buff2Points.point(RecCnt2) = returnDbl
                readPtr = readPtr + Marshal.SizeOf(lngMAXMOVEY)

            Next
            ' Both blocks are freed only after every value has been copied out, since readPtr
            ' points into returnFreeSort2.
            Marshal.FreeHGlobal(returnFreeSort)
            Marshal.FreeHGlobal(returnFreeSort2)

            ' Each sorted pair is appended as ",X,Y", scaled and rounded like the sizes. With two
            ' marks, the tail reads ", x1, y1, x2, y2;" once Str adds its leading spaces.
            WuffCount = 0
            For RecCnt2 = 0 To jele3(Eizumenid).TomboInfoStruct.FreeTomboCount - 1
                EsComBuf = EsComBuf & ","
                EsComBuf = EsComBuf & Str(CInt(buff2Points.point(WuffCount) * ErMultiple * 10.0) / 10)
                EsComBuf = EsComBuf & ","
                EsComBuf = EsComBuf & Str(CInt(buff2Points.point(WuffCount + 1) * ErMultiple * 10.0) / 10)
                WuffCount = WuffCount + 2
            Next
            EsComBuf = EsComBuf & ";"

            'コマンドチェックサムを付加してコマンド送信
            PlotCtrl(EsComBuf)
        End If
    End Sub

    '2015.09.14 Add End-------------------------------------------------------------------------------------

    '+1コマンドの追加
    Public Sub JRCommandAdd()
        Dim s1(20) As String
        Dim RecCnt1 As Short
        Dim RecCnt2 As Short

        ' With tombo use off, no copy command is built or sent.
        If (jele3(Eizumenid).TomboInfoStruct.Tomboflag = False) Then
            Exit Sub
        End If

        '検出許可のあるコマンドを与える
        If jele3(Eizumenid).TomboInfoStruct.FreeTomboflag = False Then
            'コマンドを切り出し
            Call GetToken(CFGFileData.Command.TOMBOCOPY, "%", s1, RecCnt1)


            EsComBuf = s1(0)


            For RecCnt2 = 1 To RecCnt1 - 1
                Select Case Microsoft.VisualBasic.Left(s1(RecCnt2), 3)
                    Case "FMT"
                        ' Numbers joined with & carry no leading space, unlike the Str fields of
                        ' the detection command.
                        EsComBuf = EsComBuf & INIFileData.OutputSetting.TomboCopyType
                    Case "XCO"
                        EsComBuf = EsComBuf & INIFileData.OutputSetting.TomboCopyCountX
                    Case "YCO"
                        ' Parallel copy (TomboCopyType 0) sends the configured Y count, while
                        ' staggered copy always sends 1.
                        If INIFileData.OutputSetting.TomboCopyType = 0 Then '並列コピーのとき
                            EsComBuf = EsComBuf & INIFileData.OutputSetting.TomboCopyCountY
                        Else      '千鳥コピーのとき
                            EsComBuf = EsComBuf & 1
                        End If
                    Case "XSI"
                        ' Sizes are rounded to one decimal as in the detection command. The
                        ' offsets below are scaled without CInt, so their fractions pass through
                        ' unrounded.
                        EsComBuf = EsComBuf & CInt(jele3(Eizumenid).WK_HL * ErMultiple * 10.0F) / 10     'Mod
                    Case "YSI"
                        EsComBuf = EsComBuf & CInt(jele3(Eizumenid).WK_VR * ErMultiple * 10.0F) / 10     'Mod
                    Case "XIN"
                        If jele3(Eizumenid).TomboInfoStruct.TomboType = 0 Then    '加工品の場合
                            ' Each offset gets a margin by tombo type before scaling: 20 for type
                            ' 0, 10 for type 2 and none for type 3. With TomboCopyOffsetX 5 and
                            ' ErMultiple 10, type 0 gives (25 * 10 * 10) / 10 = 250. Any other
                            ' type appends nothing for this key.
                            EsComBuf = EsComBuf & ((INIFileData.OutputSetting.TomboCopyOffsetX + 20.0F) * ErMultiple * 10.0F) / 10
                        ElseIf jele3(Eizumenid).TomboInfoStruct.TomboType = 3 Then      'フリートンボOFFSET
                            EsComBuf = EsComBuf & (INIFileData.OutputSetting.TomboCopyOffsetX * ErMultiple * 10.0F) / 10
                        ElseIf jele3(Eizumenid).TomboInfoStruct.TomboType = 2 Then      'RCI OFFSET
                            EsComBuf = EsComBuf & ((INIFileData.OutputSetting.TomboCopyOffsetX + 10.0F) * ErMultiple * 10.0F) / 10
                        End If
                    Case "YIN"
                        If jele3(Eizumenid).TomboInfoStruct.TomboType = 0 Then    '加工品の場合
                            ' Y uses the same per-type margins as X.
                            EsComBuf = EsComBuf & ((INIFileData.OutputSetting.TomboCopyOffsetY + 20.0F) * ErMultiple * 10.0F) / 10
                        ElseIf jele3(Eizumenid).TomboInfoStruct.TomboType = 3 Then      'フリートンボOFFSET
                            EsComBuf = EsComBuf & (INIFileData.OutputSetting.TomboCopyOffsetY * ErMultiple * 10.0F) / 10
                        ElseIf jele3(Eizumenid).TomboInfoStruct.TomboType = 2 Then      'RCI OFFSET
                            EsComBuf = EsComBuf & ((INIFileData.OutputSetting.TomboCopyOffsetY + 10.0F) * ErMultiple * 10.0F) / 10
                        End If
                End Select
                EsComBuf = EsComBuf & Microsoft.VisualBasic.Right(s1(RecCnt2), Len(s1(RecCnt2)) - 3)
            Next
            PlotCtrl(EsComBuf)
        Else
            'フリー点図
            EsComBuf = "JR"
            'コマンドを切り出し
            Call GetToken(CFGFileData.Command.TOMBOCOPY, "%", s1, RecCnt1)
            EsComBuf = s1(0)
            ' This path differs from the ordinary tombo copy in two ways: YCO always sends
            ' TomboCopyCountY whatever the copy type, and XIN and YIN carry the offsets with no
            ' margin.
            For RecCnt2 = 1 To RecCnt1 - 1
                Select Case Microsoft.VisualBasic.Left(s1(RecCnt2), 3)
                    Case "FMT"
                        EsComBuf = EsComBuf & INIFileData.OutputSetting.TomboCopyType
                    Case "XCO"
                        EsComBuf = EsComBuf & INIFileData.OutputSetting.TomboCopyCountX
                    Case "YCO"
                        EsComBuf = EsComBuf & INIFileData.OutputSetting.TomboCopyCountY
                    Case "XSI"
                        EsComBuf = EsComBuf & CInt(jele3(Eizumenid).WK_HL * ErMultiple * 10.0F) / 10     'Mod
                    Case "YSI"
                        EsComBuf = EsComBuf & CInt(jele3(Eizumenid).WK_VR * ErMultiple * 10.0F) / 10     'Mod
                    Case "XIN"
                        EsComBuf = EsComBuf & (INIFileData.OutputSetting.TomboCopyOffsetX * ErMultiple * 10.0F) / 10
                    Case "YIN"
                        EsComBuf = EsComBuf & (INIFileData.OutputSetting.TomboCopyOffsetY * ErMultiple * 10.0F) / 10
                End Select
                EsComBuf = EsComBuf & Microsoft.VisualBasic.Right(s1(RecCnt2), Len(s1(RecCnt2)) - 3)
            Next
            PlotCtrl(EsComBuf)
        End If
        Exit Sub
    End Sub
    ''' <summary>
    ''' Sends the starting pressure for the current pen, only when the configuration supports it and
    ''' the cut condition asks for it.
    ''' </summary>
    Public Sub sendStartPressCmd()
        Dim s1(20) As String
        Dim RecCnt1 As Short
        Dim RecCnt2 As Short
        Dim pn As Integer

        ' And on these Booleans evaluates both sides, and both must be True.
        If CFGFileData.Config.StartingPressure And (NowCutCondition_grdCondSet.StartPressFlag) Then


            'コマンドを切り出し
            Call GetToken(CFGFileData.Command.STARTPRESS, "%", s1, RecCnt1)
            ' Pen numbers are treated as 1-based: EiTool is indexed with pn - 1, so pn must be at
            ' least 1.
            pn = NowCondition(0).PenNo                          ' ペン番号の一部既出

            ' Tools 9001 and 9003 send nothing; every other tool goes on to build the command.
            If Not (EiTool(pn - 1) = 9001) And Not (EiTool(pn - 1) = 9003) Then ' Gaussの場合 開始圧力コマンド送信OK グラビアの場合コマンドを発行しない
                EsComBuf = s1(0)

                For RecCnt2 = 1 To RecCnt1 - 1
                    Select Case Microsoft.VisualBasic.Left(s1(RecCnt2), 3)
                        Case "PRS"
                            EsComBuf = EsComBuf & NowCutCondition_grdCondSet.StartPress
                        Case "PEN"
                            EsComBuf = EsComBuf & pn
                    End Select
                    EsComBuf = EsComBuf & Microsoft.VisualBasic.Right(s1(RecCnt2), Len(s1(RecCnt2)) - 3)
                Next
                If EsComBuf <> "" Then
                    ' A StartPress of 0 builds the command but never sends it.
                    If NowCutCondition_grdCondSet.StartPress <> 0 Then
                        PlotCtrl(EsComBuf)
                    End If
                End If
            End If
            ' The buffer is cleared whether or not the command was sent, so its text does not
            ' carry into the next command.
            EsComBuf = ""

        End If
    End Sub

    ''' <summary>
    ''' Builds one THETA block per head and sends all blocks of one call together in a single
    ''' PlotCtrl. With UnitSelect on, a call covers the one unit given; with it off, a call covers
    ''' units 1 to NumberOfUnit - 1.
    ''' </summary>
    Public Sub sendSitaHoseiCmd(ByVal UnitNum As Short)
        Dim s1(20) As String
        Dim RecCnt1 As Short
        Dim RecCnt2 As Short
        Dim RecCnt3 As Short
        Dim UnitCnt As Short
        ' deg2 packs the angle settings per unit: seven per unit in the UnitSelect path and six
        ' per unit in the other path.
        Dim deg2(21) As Single
        Dim tmpRec As Short
        Dim hedNo As Integer

        ' Starting empty means nothing is sent when ArcTheta or DegSetFlag is off.
        EsComBuf = ""
        If CFGFileData.Tool.UnitSelect Then 'ユニット選択ならユニットの数分コマンド送信
            ' Unit 1 never gets a command, and UnitNum 2 reads the Unit1Deg values. (UnitNum - 2)
            ' * 7 + hedNo must stay at most 22 or deg2 indexing throws. deg2(21) is never filled and
            ' reads 0.
            If UnitNum <= 1 Then Exit Sub '1軸目は除外
            If CFGFileData.Config.ArcTheta And (NowCutCondition_grdCondSet.DegSetFlag) Then
                ' hedNo sets how many THETA blocks are built for each unit.
                hedNo = CFGFileData.Config.ArcThetaNum
                deg2(0) = NowCutCondition_grdCondSet.Unit1Deg1
                deg2(1) = NowCutCondition_grdCondSet.Unit1Deg2
                deg2(2) = NowCutCondition_grdCondSet.Unit1Deg3
                deg2(3) = NowCutCondition_grdCondSet.Unit1Deg4
                deg2(4) = NowCutCondition_grdCondSet.Unit1Deg5
                deg2(5) = NowCutCondition_grdCondSet.Unit1Deg6
                deg2(6) = NowCutCondition_grdCondSet.Unit1Deg7
                deg2(7) = NowCutCondition_grdCondSet.Unit2Deg1
                deg2(8) = NowCutCondition_grdCondSet.Unit2Deg2
                deg2(9) = NowCutCondition_grdCondSet.Unit2Deg3
                deg2(10) = NowCutCondition_grdCondSet.Unit2Deg4
                deg2(11) = NowCutCondition_grdCondSet.Unit2Deg5
                deg2(12) = NowCutCondition_grdCondSet.Unit2Deg6
                deg2(13) = NowCutCondition_grdCondSet.Unit2Deg7
                deg2(14) = NowCutCondition_grdCondSet.Unit3Deg1
                deg2(15) = NowCutCondition_grdCondSet.Unit3Deg2
                deg2(16) = NowCutCondition_grdCondSet.Unit3Deg3
                deg2(17) = NowCutCondition_grdCondSet.Unit3Deg4
                deg2(18) = NowCutCondition_grdCondSet.Unit3Deg5
                deg2(19) = NowCutCondition_grdCondSet.Unit3Deg6
                deg2(20) = NowCutCondition_grdCondSet.Unit3Deg7

                tmpRec = UnitNum
                tmpRec = tmpRec - 2
                ' tmpRec is the first block index for this unit, (UnitNum - 2) * hedNo, used for
                ' TBL and HED. deg2 is packed seven per unit here, so ANG reads from
                ' (UnitNum - 2) * 7. With hedNo 5 and UnitNum 3, ANG reads Unit2Deg1-5.
                tmpRec = tmpRec * hedNo
                Call GetToken(CFGFileData.Command.THETA, "%", s1, RecCnt1)
                ' Each block index RecCnt3 gives its table number by Mod and its head number by
                ' integer division. With hedNo 5 and UnitNum 3, RecCnt3 runs 5 to 9, giving TBL 1
                ' to 5 and HED 2 for every block.
                For RecCnt3 = tmpRec To tmpRec + (hedNo - 1)
                    ' Each block repeats the template head, and blocks follow one another with no
                    ' separator added here.
                    EsComBuf = EsComBuf & s1(0)
                    For RecCnt2 = 1 To RecCnt1 - 1
                        Select Case Microsoft.VisualBasic.Left(s1(RecCnt2), 3)
                            Case "ANG"
                                EsComBuf = EsComBuf & deg2(RecCnt3 - tmpRec + (UnitNum - 2) * 7)
                            Case "TBL" 'HEDが端数の時、角度テーブルと軸番号が大きくずれるので再計算
                                EsComBuf = EsComBuf & RecCnt3 Mod hedNo + 1 '毎回正しく入るはずなのだが
                            Case "HED" 'HEDが端数の時、角度テーブルと軸番号が大きくずれるので再計算
                                EsComBuf = EsComBuf & RecCnt3 \ hedNo + 1
                        End Select
                        EsComBuf = EsComBuf & Microsoft.VisualBasic.Right(s1(RecCnt2), Len(s1(RecCnt2)) - 3)
                    Next
                Next
            End If
            ' All blocks for the unit are sent together, then the buffer is cleared for the next
            ' call.
            If EsComBuf <> "" Then
                PlotCtrl(EsComBuf)
                EsComBuf = ""
            End If
        Else '営業所ではユニットは無いが角度はHed1～Hedそれぞれ与える
            If CFGFileData.Config.ArcTheta And (NowCutCondition_grdCondSet.DegSetFlag) Then
                hedNo = CFGFileData.Config.ArcThetaNum
                deg2(0) = NowCutCondition_grdCondSet.Unit1Deg1
                deg2(1) = NowCutCondition_grdCondSet.Unit1Deg2
                deg2(2) = NowCutCondition_grdCondSet.Unit1Deg3
                deg2(3) = NowCutCondition_grdCondSet.Unit1Deg4
                deg2(4) = NowCutCondition_grdCondSet.Unit1Deg5
                deg2(5) = NowCutCondition_grdCondSet.Unit1Deg6
                deg2(6) = NowCutCondition_grdCondSet.Unit2Deg1
                deg2(7) = NowCutCondition_grdCondSet.Unit2Deg2
                deg2(8) = NowCutCondition_grdCondSet.Unit2Deg3
                deg2(9) = NowCutCondition_grdCondSet.Unit2Deg4
                deg2(10) = NowCutCondition_grdCondSet.Unit2Deg5
                deg2(11) = NowCutCondition_grdCondSet.Unit2Deg6
                'MGL2-2Sでは数値が入らない対応
                For UnitCnt = 1 To CFGFileData.Tool.NumberOfUnit - 1
                    ' Here ANG reads deg2(RecCnt3) directly. With hedNo 3 and UnitCnt 2, RecCnt3
                    ' runs 3 to 5, so ANG sends deg2(3) to deg2(5), which are Unit1Deg4 to
                    ' Unit1Deg6, with TBL 1 to 3 and HED 2.
                    tmpRec = UnitCnt
                    tmpRec = tmpRec - 1
                    tmpRec = tmpRec * hedNo
                    Call GetToken(CFGFileData.Command.THETA, "%", s1, RecCnt1)
                    For RecCnt3 = tmpRec To tmpRec + (hedNo - 1)
                        EsComBuf = EsComBuf & s1(0)
                        For RecCnt2 = 1 To RecCnt1 - 1
                            Select Case Microsoft.VisualBasic.Left(s1(RecCnt2), 3)
                                Case "ANG"
                                    EsComBuf = EsComBuf & deg2(RecCnt3)
                                Case "TBL" 'HEDが端数の時、角度テーブルと軸番号が大きくずれるので再計算
                                    EsComBuf = EsComBuf & RecCnt3 Mod hedNo + 1 '毎回正しく入るはずなのだが
                                Case "HED" 'HEDが端数の時、角度テーブルと軸番号が大きくずれるので再計算
                                    EsComBuf = EsComBuf & RecCnt3 \ hedNo + 1
                            End Select
                            EsComBuf = EsComBuf & Microsoft.VisualBasic.Right(s1(RecCnt2), Len(s1(RecCnt2)) - 3)
                        Next
                    Next
                Next

            End If
            ' Blocks for every unit accumulate in one buffer and go out in a single PlotCtrl,
            ' after which the buffer is cleared.
            If EsComBuf <> "" Then
                PlotCtrl(EsComBuf)
                EsComBuf = ""
            End If
        End If
    End Sub

End Module

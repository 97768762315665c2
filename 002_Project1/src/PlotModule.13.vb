' Sends the drawing to the cutter layer by layer. OutPlotByLayer checks the cutting conditions,
' sizes the job with CountOutputMimDataByLayer, prepares and scales the plot, then hands off to
' SerialPlotByLayer or ParallelPlotByLayer and finishes with the closing commands. Both plot
' routines walk the layer table in order and load each layer's cutting condition into
' NowCondition. They then scan the linked group and element lists for elements of that layer and
' pass them to OutPutElementData. They share module-wide state such as lMimCounter, lTotalMim,
' ElCounter, EfPlotCancel and the test-resume flags, so the count must be taken before plotting
' for the progress gauge to be right.
Option Strict Off
Option Explicit On

Partial Module PlotModule

    ''' <summary>
    ''' Resets the current cut condition to defaults: every flag off and most values zero, except
    ''' CircleOverCut 360, MinUnit and MinTool 1, FluteDeg 45 and FluteSpeed 10.
    ''' </summary>
    Private Sub Initialize_NowCutCondition_grdCondSet()
        NowCutCondition_grdCondSet.WorkThickness = 0
        NowCutCondition_grdCondSet.CircleOverCut = 360
        NowCutCondition_grdCondSet.StartPressFlag = False
        NowCutCondition_grdCondSet.StartPress = 0
        NowCutCondition_grdCondSet.MinDiameterFlag = False
        NowCutCondition_grdCondSet.MinMumr = 0
        NowCutCondition_grdCondSet.MinArc = 0
        NowCutCondition_grdCondSet.MinUnit = 1
        NowCutCondition_grdCondSet.MinTool = 1
        NowCutCondition_grdCondSet.MinCutterID = 0
        NowCutCondition_grdCondSet.MinPress = 0
        NowCutCondition_grdCondSet.MinZPos = 0
        NowCutCondition_grdCondSet.MinSpeed = 0
        NowCutCondition_grdCondSet.MinZSpeed = 0
        NowCutCondition_grdCondSet.DegSetFlag = False
        NowCutCondition_grdCondSet.Unit1Deg1 = 0
        NowCutCondition_grdCondSet.Unit1Deg2 = 0
        NowCutCondition_grdCondSet.Unit1Deg3 = 0
        NowCutCondition_grdCondSet.Unit1Deg4 = 0
        NowCutCondition_grdCondSet.Unit1Deg5 = 0
        NowCutCondition_grdCondSet.Unit1Deg6 = 0
        NowCutCondition_grdCondSet.Unit1Deg7 = 0
        NowCutCondition_grdCondSet.Unit2Deg1 = 0
        NowCutCondition_grdCondSet.Unit2Deg2 = 0
        NowCutCondition_grdCondSet.Unit2Deg3 = 0
        NowCutCondition_grdCondSet.Unit2Deg4 = 0
        NowCutCondition_grdCondSet.Unit2Deg5 = 0
        NowCutCondition_grdCondSet.Unit2Deg6 = 0
        NowCutCondition_grdCondSet.Unit2Deg7 = 0
        NowCutCondition_grdCondSet.Unit3Deg1 = 0
        NowCutCondition_grdCondSet.Unit3Deg2 = 0
        NowCutCondition_grdCondSet.Unit3Deg3 = 0
        NowCutCondition_grdCondSet.Unit3Deg4 = 0
        NowCutCondition_grdCondSet.Unit3Deg5 = 0
        NowCutCondition_grdCondSet.Unit3Deg6 = 0
        NowCutCondition_grdCondSet.Unit3Deg7 = 0
        NowCutCondition_grdCondSet.CircleCutCountFlag = False
        NowCutCondition_grdCondSet.CircleCutCountDiameter = 0
        NowCutCondition_grdCondSet.CircleCutCountPlusCutTimes = 0
        NowCutCondition_grdCondSet.mUseOutFlag = False
        NowCutCondition_grdCondSet.mAdStEndFlag = False
        NowCutCondition_grdCondSet.mDrillFlag = False
        NowCutCondition_grdCondSet.mJointSetFlag = False
        NowCutCondition_grdCondSet.mJointNum = 0
        NowCutCondition_grdCondSet.mJointL = 0
        NowCutCondition_grdCondSet.mJointH = 0
        NowCutCondition_grdCondSet.mJointPause = False
        NowCutCondition_grdCondSet.mFinishCutFlag = False
        NowCutCondition_grdCondSet.mFinishOffset = 0
        NowCutCondition_grdCondSet.mHatchingSetFlag = False
        NowCutCondition_grdCondSet.mHatchSpace = 0
        NowCutCondition_grdCondSet.mHatchType = 0
        NowCutCondition_grdCondSet.mHatchRemain = 0
        NowCutCondition_grdCondSet.vPos = 0
        NowCutCondition_grdCondSet.vFoldW = 0
        NowCutCondition_grdCondSet.vDirFlag = False
        NowCutCondition_grdCondSet.vZUncutSingle = 0
        NowCutCondition_grdCondSet.vZUncutDouble = 0
        NowCutCondition_grdCondSet.vFoldWSingle = 0
        NowCutCondition_grdCondSet.vTheta = 0
        NowCutCondition_grdCondSet.vCutFoldSingleWay = 0
        NowCutCondition_grdCondSet.vCutFoldDoubleWay = 0
        NowCutCondition_grdCondSet.FluteFlag = False
        NowCutCondition_grdCondSet.FlutePress = 0
        NowCutCondition_grdCondSet.FluteZPos = 0
        NowCutCondition_grdCondSet.FluteDeg = 45
        NowCutCondition_grdCondSet.FluteSpeed = 10

    End Sub
    '====================
    'レイヤデータをもとに、該当レイヤデータに従って切断機に描画プロット用の信号を送る関数。
    'レイヤデータを利用する。
    '====================
    Public Function OutPlotByLayer() As Boolean
        Dim sRet As Short
        Dim Response As String = ""
        Dim Answer As String
        Dim JokenFlag As Boolean

        '段取り情報を出力しない場合、出力条件データを出力すると出力条件リストの最後はクリアするので
        EbSplineValue = 0
        ElNowToolNo = 0

        OutPlotByLayer = False

        ' Reverse-cut mode starts off for every run, is only turned on below when the INI enables
        ' ReverseCut, and is cleared again after the closing commands.
        pBackCutModeFlag = False

        ' The check returns -1 for an error that stops output, 0 for a warning the user may accept
        ' with OK or abort with Cancel, and -2 for a silent stop; any other value proceeds. Every
        ' stop sets EfPlotCancel and returns False.
        sRet = CheckConditionBeforeOutput(Response)
        If sRet = -1 Then
            Answer = MessageBox.Show(Response, My.Resources.str0530, MessageBoxButtons.OK, _
                                     MessageBoxIcon.Error)
            EfPlotCancel = True
            OutPlotByLayer = False
            Exit Function
        ElseIf sRet = 0 Then
            Answer = MessageBox.Show(Response, My.Resources.str0530, MessageBoxButtons.OKCancel, _
                                    MessageBoxIcon.Exclamation)
            ' The dialog result is held in a String, so this comparison relies on the late-bound
            ' conversion that Option Strict Off allows.
            If Answer = MsgBoxResult.Cancel Then
                EfPlotCancel = True
                OutPlotByLayer = False
                Exit Function
            End If
        ElseIf sRet = -2 Then
            EfPlotCancel = True
            OutPlotByLayer = False
            Exit Function
        End If

        ' The total is the elements of output layers times their cut counts. A -1 from the count
        ' is treated as zero, which also keeps the progress gauge from being updated later.
        lTotalMim = CountOutputMimDataByLayer(Eizumenid)
        If lTotalMim = -1 Then
            lTotalMim = 0
        End If
        ' Preview runs allow at most 100000 counted cuts, while any run is refused above 300000;
        ' for example 150000 passes for real output but not for a preview.
        If MakeCutPreviewCommand Or MakeCutPreviewOriginalCommand Then
            If lTotalMim > 100000 Then
                MsgBox(My.Resources.str1350, MsgBoxStyle.Critical)
                EfPlotCancel = True
                OutPlotByLayer = False
                Exit Function
            End If
        End If

        If lTotalMim > 300000 Then
            MsgBox(My.Resources.str1351, MsgBoxStyle.Critical)
            EfPlotCancel = True
            OutPlotByLayer = False
            Exit Function
        End If

        ' Back-cut mode is evaluated only when ReverseCut is enabled, and before the bounding box
        ' and plot preparation run.
        If INIFileData.OutputSetting.ReverseCut = True Then
            pBackCutModeFlag = BackCutMode()
        End If

        ' The bounding box of the output goes into plotAreaByLayer; if it cannot be obtained the
        ' run returns False without setting EfPlotCancel.
        If Not getBoundingBox(False, True, True, plotAreaByLayer) Then
            OutPlotByLayer = False
            Exit Function
        End If
        ' PlotPrep is skipped only when ReverseCut and EdgeFlag are both on; in every other
        ' combination a PlotPrep failure ends the run.
        If INIFileData.OutputSetting.ReverseCut = False Or (INIFileData.OutputSetting.ReverseCut = True And
                                           INIFileData.OutputSetting.EdgeFlag = False) Then
            If PlotPrep() = False Then
                OutPlotByLayer = False
                Exit Function
            End If
        End If
        Scaling()

        ' EfComp picks the order. Serial output finishes all condition passes on one element
        ' before the next element; parallel output runs one condition pass over the whole layer
        ' before the next pass.
        If EfComp = False Then
            JokenFlag = SerialPlotByLayer()
        Else
            JokenFlag = ParallelPlotByLayer()
        End If

        ' The progress form is closed before the result is tested, so it goes away on failure as
        ' well as on success.
        Sending.Close()
        If JokenFlag = False Then
            OutPlotByLayer = False
            Exit Function
        End If

        If INIFileData.OutputSetting.ReverseCut Then
            'レイヤデータ出力で逆ｶｯﾄでOKの時にEdge=Trueでは、最後にデータ有り判断で
            '必ず空行を入れるので、段取りはここでしか出力していない。
            JECommandAdd(1)
        End If

        ' Closing sequence after all layers: JR command, head move and vacuum off. It runs even
        ' when the user cancelled during plotting.
        JRCommandAdd()
        MoveHead()
        VacuumOff()

        pBackCutModeFlag = False

        ' A cancelled run still returns True, but it skips the END command and the release of the
        ' progress form.
        If EfPlotCancel Then
            OutPlotByLayer = True
            Exit Function
        Else
            PlotCtrl(CFGFileData.Command.ENDCommand)
            My.Forms.Sending = Nothing
            System.Windows.Forms.Application.DoEvents()
            OutPlotByLayer = True
        End If

    End Function
    ''' <summary>
    ''' Returns the number of element cuts the layer output will make, which is the denominator of
    ''' the progress gauge, or -1 when the layer-data check at the start returns True. Each element
    ''' counts once per cut of its layer's condition, or just once when EfAllPen is set.
    ''' </summary>
    Public Function CountOutputMimDataByLayer(ByVal zumenID As Short) As Integer
        Dim iRet As Integer
        Dim nCount As Integer
        Dim nIndex As Integer
        Dim cCount() As Short
        Dim sCounter() As Integer
        Dim GroupHead As IntPtr
        Dim groupData As M_GroupData
        Dim mimHeader As M_MinData
        Dim mimAdr As IntPtr
        Dim layerCount As Short
        Dim lpLayer2 As IntPtr
        Dim layerWrapper As M_Layer

        CountOutputMimDataByLayer = -1

        ' The result stays -1 when this check returns True.
        If LayerDataEdit.CheckLayerDataExists(zumenID) Then Exit Function

        '各レイヤーのカット回数分の領域を確保
        ReDim cCount(layerTableData(zumenID).Count - 1)

        ' With EfAllPen the cut counts are not read, because each element is then output only
        ' once; cCount stays all zero and the sum below does not use it.
        If EfAllPen = False Then
            For nIndex = 0 To layerTableData(zumenID).Count - 1
                cCount(nIndex) = getCutCountForConditionID(layerTableData(zumenID).Item(nIndex).conditionID)
                ' A condition not found in the grid yields -1, which counts as zero cuts, so that
                ' layer adds nothing.
                If cCount(nIndex) = -1 Then
                    cCount(nIndex) = 0
                End If
            Next nIndex
        End If

        '各レイヤに含まれるエレメントを数える
        ReDim sCounter(layerTableData(zumenID).Count - 1)

        'Calc Number of Element
        GroupHead = Etmemory(Eizumenid).Sog

        ' Elements are tallied by scanning every group's linked element list and indexing sCounter
        ' directly by uiLayerID, so each layer ID must be below the layer table count.
        Do While GroupHead <> System.IntPtr.Zero
            GetGroup2(groupData, GroupHead)
            ' Every group, grouped shapes of several layers too, is counted per element layer.
            mimAdr = groupData.Lpstart

            Do While mimAdr <> System.IntPtr.Zero
                GetMim2(mimHeader, mimAdr)

                sCounter(mimHeader.uiLayerID) = sCounter(mimHeader.uiLayerID) + 1
                mimAdr = mimHeader.Lpafter
            Loop

            GroupHead = groupData.Lpafter
        Loop

        '切断されるエレメント数（＝パルス数）を数える。
        nCount = 0
        ' The layer list is walked in memory order for up to LayerCnt entries and stops early at a
        ' null link. Each layer ID is mapped to its table index to read the output flag and cut
        ' count, while the element tallies stay indexed by layer ID.
        lpLayer2 = Etmemory(zumenID).Sol
        For nIndex = 0 To Etmemory(zumenID).LayerCnt - 1
            If lpLayer2 = System.IntPtr.Zero Then Exit For
            GetLayerWrapper(layerWrapper, lpLayer2)
            layerCount = LayerDataEdit.GetLayerIndexFromLayerID(layerWrapper.layerID, _
                                                                layerTableData(Eizumenid))
            If layerTableData(zumenID)(layerCount).output Then
                If EfAllPen Then
                    nCount = nCount + sCounter(layerWrapper.layerID)
                Else
                    ' Example: a layer with 10 elements whose condition has rows of 1 and 2 cuts
                    ' contributes 10 * 3 = 30.
                    nCount = nCount + sCounter(layerWrapper.layerID) * cCount(layerCount)

                End If
            End If
            lpLayer2 = layerWrapper.lpNext
        Next
        iRet = nCount
        CountOutputMimDataByLayer = iRet
    End Function
    ' := レイヤデータテーブル中の条件IDに該当する条件のカット回数を返す
    Public Function getCutCountForConditionID(ByVal conditionID As Short) As Short
        ' Sums the cut-count column over the run of consecutive grid rows that carry this
        ' condition number, starting at the row FindJoken reports. Returns -1 when the condition
        ' is not found, and 1 for the comment condition -2.
        Dim Total As Short
        getCutCountForConditionID = -1

        '備考コメントは回数1で処理する
        If conditionID = -2 Then
            getCutCountForConditionID = 1
            Exit Function
        End If

        Dim nIndex As Integer

        Dim SIndex As Short
        SIndex = FindJoken(conditionID)
        If SIndex = -1 Then Exit Function

        Dim nEnd As Short
        ' nEnd - 2 is the last row index, so the loop can reach the end of the grid, and it stops
        ' at the first row with another condition number. Example: rows 4 to 6 of condition 7 with
        ' counts 1, 2 and 1 give 4.
        nEnd = CondSet.grdJoken.Rows.Count + 1

        For nIndex = SIndex To nEnd - 2
            If CShort(CondSet.grdJoken.Item(CondSet.grdJoken_CONDNO_Column.Index, nIndex).Value) = conditionID Then
                ' Val reads the cell value as text, so a non-numeric count adds 0.
                Total = Total + Val(CondSet.grdJoken.Item(CondSet.grdJoken_CUTCOUNT_Column.Index, nIndex).Value)
            Else
                Exit For
            End If
        Next
        getCutCountForConditionID = Total
    End Function
    ' := レイヤデータをもとにして、シリアルカットをするための関数
    ' := レイヤデータを利用する。
    Public Function SerialPlotByLayer() As Boolean
        ' Cuts each output layer element by element: every element of the layer gets all its
        ' condition passes before the next element starts. Returns False when an element output or
        ' a milling file step fails, and True on completion or on user cancel.
        Dim Repeat As Boolean
        Dim ret As Boolean

        Dim nIndex As Short
        Dim LIndex As Integer
        Dim nIndex2 As Integer
        Dim toKeyID As Short
        Dim JokenReload As Boolean
        Dim JokenSw As Boolean
        Dim JokenIndex1 As Short
        Dim groupData As M_GroupData
        Dim mimHeader As M_MinData
        Dim mimAdr As IntPtr

        Dim TO_UNIT_NO As Short = 1
        SerialPlotByLayer = False

        ' As in the count, output is abandoned with False when the layer-data check returns True.
        If LayerDataEdit.CheckLayerDataExists(Eizumenid) Then Exit Function

        lMimCounter = 0
        ElGroupAdr = EtDataMemAdr.Sog

        ' In test-resume mode elements are skipped until the remembered element lTestMimAdr is
        ' reached; retFlag below keeps this starting state for each layer.
        If EfTestComp Then EfTestBeforeAdr = True

        For LIndex = 0 To layerTableData(Eizumenid).Count - 1

            If layerTableData(Eizumenid)(LIndex).output = False Then
                Continue For
            End If

            toKeyID = layerTableData(Eizumenid)(LIndex).conditionID

            ' Layers with condition 0 are not cut. Condition -2 is a comment condition, loaded
            ' through setCommentCondition, and counts as one cut.
            If toKeyID = 0 Then
                Continue For
            End If

            '条件 のトレース
            If toKeyID = -2 Then
                setCommentCondition(toKeyID)
            Else
                setCutConditionByConditionID(toKeyID)
            End If

            'レイヤデータをもとに描画を行う場合、スケールデータ（トレースデータ）の先頭より描画を行うため、以下の値を初期化しておく
            EtDataMemAdr = Etmemory(Eizumenid)
            If Not (IsRetryRoller = True) Then
            End If
            ' ElTotalCutCounts holds the layer's cut count, summed over its condition rows, for
            ' use during element output.
            ElTotalCutCounts = getCutCountForConditionID(toKeyID)

            Dim currentLayerID As Short
            Dim currentGroupID As Short
            Dim nowAdrlpstart As IntPtr
            Dim retFlag As Boolean
            Dim jFileOpenFlag As Boolean
            Dim changeCheck As Boolean
            ' JokenReload forces the first element output of each layer to send its cutting
            ' condition.
            JokenReload = True
            currentLayerID = layerTableData(Eizumenid)(LIndex).layerID
            nowAdrlpstart = Etmemory(Eizumenid).Sog
            retFlag = EfTestBeforeAdr

            ' Every group is scanned for each layer, because one group can hold elements of
            ' several layers.
            Do While nowAdrlpstart <> System.IntPtr.Zero

                GetGroup2(groupData, nowAdrlpstart)

                ' The group header is also copied into EtDrawDataGroup, which checkCombLineCommand
                ' reads for its link-copy test.
                GetGroup2(EtDrawDataGroup, nowAdrlpstart)
                mimAdr = groupData.Lpstart
                currentGroupID = groupData.uiGroupID
                ' JokenSw forces condition output again at the first element of each group, and
                ' JokenIndex1 restarts at entry 0.
                JokenSw = True
                JokenIndex1 = 0

                ' In milling output an intermediate file is opened for the group if none is open;
                ' failure to open it ends output with False.
                If (EfMillingModel And MillingCutCondisionOutput) And (jFileOpenFlag = False) Then
                    ret = MillingPlotModule.FileOpenMgPltInFile
                    If ret = False Then
                        FileClose(ElMgPltFile)
                        Exit Function
                    Else
                        jFileOpenFlag = True
                    End If
                End If
                changeCheck = False

                ' Both comb-line flags restart for each group, so a detected run does not carry
                ' over into the next group.
                pCombCheckFlag = False
                pCombCommandFlag = False

                For nIndex2 = 0 To groupData.uiCount - 1
                    ' A null link ends the group early, even if uiCount has not been reached.
                    If mimAdr = System.IntPtr.Zero Then
                        Exit For 'MIM COUNT

                    End If

                    GetMim2(mimHeader, mimAdr)

                    ' A group may hold elements of several layers (group 0, or shapes grouped
                    ' across layers), so foreign ones are stepped over. Skipped elements still
                    ' use up one of the group's uiCount turns.
                    If currentLayerID <> mimHeader.uiLayerID Then
                        mimAdr = mimHeader.Lpafter
                        Continue For
                    End If

                    ' Resume skipping also steps over lTestMimAdr itself, so output restarts with
                    ' the element after it.
                    If EfTestComp = True Then
                        If EfTestBeforeAdr = True Then
                            If mimAdr = lTestMimAdr Then
                                EfTestBeforeAdr = False
                            End If
                            mimAdr = mimHeader.Lpafter
                            Continue For
                        End If
                    End If

                    ErEndX = 99999999.9999
                    ErEndY = 99999999.9999
                    EfHeizukeiStart = True

                    lNowMimAdr = mimAdr

                    ElMimAdr = mimAdr
                    ElCounter = 0
                    lCutTotalCounter = 0
                    GetMim2(EtDrawDataHeader, mimAdr)

                    ' Each NowCondition entry is one condition step, and the loop ends at the
                    ' first entry whose PenNo is 0, so the list must be terminated by such an
                    ' entry. ElCounter restarts at 0 for every element.
                    Do While NowCondition(ElCounter).PenNo
                        'エレメントのカット回数を制御
                        If Not MillingCutCondisionOutput Then
                            PenUpSet()
                            EfHeizukeiStart = False '段取り済フラグOFF
                        End If

                        ' Repeat decides whether the condition is sent with the element. It is
                        ' always sent at the first element of a layer or group; otherwise it is
                        ' sent only when CheckJokenConditionMatch finds a difference. Example:
                        ' entries 0 and 1 that differ only in Speed give no match, so Repeat is
                        ' True. Milling output never resends and clears the cutter offset.
                        If (EfMillingModel And MillingCutCondisionOutput) Then
                            'Millingのときエレメント内の１回目のみ条件を出力
                            Repeat = False
                            ErCutterOffset = 0
                        ElseIf JokenReload Then
                            Repeat = True
                        ElseIf JokenSw Then
                            Repeat = True
                        ElseIf JokenIndex1 <> ElCounter Then
                            Repeat = CheckJokenConditionMatch(ElCounter, JokenIndex1)
                            Repeat = Not Repeat

                        Else
                            Repeat = False

                        End If


                        ' Number is the pass count of this entry. After the first pass Repeat is
                        ' cleared, so later passes reuse the condition already sent.
                        For nIndex = 1 To NowCondition(ElCounter).Number

                            ElDataAdr = mimHeader.Lpstart

                            ret = OutPutElementData(mimHeader.Lpstart, mimHeader.uiCount, Repeat)
                            If ret = False Then
                                If EfMillingModel And MillingCutCondisionOutput And jFileOpenFlag Then
                                    FileClose(ElMgPltFile)
                                End If
                                Exit Function
                            Else
                                Repeat = False
                                JokenReload = False
                                JokenSw = False
                            End If

                            changeCheck = True
                            ' lMimCounter counts passes, which matches the element-times-cut-count
                            ' total from CountOutputMimDataByLayer.
                            lMimCounter = lMimCounter + 1

                            'プログレスバーの表示
                            If EfTest = False Then
                                If lTotalMim Then
                                    ' Example: 45 passes of 180 set the gauge to 25 and the label
                                    ' to 25%. DoEvents processes pending window messages, so
                                    ' EfPlotCancel can change before it is read just below.
                                    Sending.Gauge1.Value = Int((lMimCounter / lTotalMim) * 100)

                                    Sending.Label2.Text = Sending.Gauge1.Value.ToString & "%"
                                End If
                                System.Windows.Forms.Application.DoEvents()
                            End If

                            ' A cancel returns True after closing any open milling file;
                            ' OutPlotByLayer then skips the END command.
                            If EfPlotCancel Then
                                If EfMillingModel And MillingCutCondisionOutput Then
                                    If jFileOpenFlag Then
                                        FileClose(ElMgPltFile)
                                    End If
                                End If
                                SerialPlotByLayer = True
                                Exit Function
                            Else
                                lCutTotalCounter = lCutTotalCounter + 1
                            End If
                            ' EfAllPen and milling output each limit an element to a single pass.
                            If EfAllPen Then
                                Exit For
                            End If

                            '全カット済みとする
                            If EfMillingModel And MillingCutCondisionOutput Then
                                Exit For
                            End If

                        Next
                        ' JokenIndex1 remembers the entry just used, so the next entry, or the
                        ' first entry of the next element, is compared against it.
                        JokenIndex1 = ElCounter
                        ElCounter = ElCounter + 1

                        If EfAllPen Then
                            Exit Do
                        End If
                        ' In trace output mode only the first condition entry of each element is
                        ' used.
                        If TraceOutputMode Then
                            Exit Do
                        End If

                        'Millingのときエレメント内の１回目のみ条件を出力
                        If (EfMillingModel And MillingCutCondisionOutput) Then
                            Exit Do
                        End If

                    Loop

                    mimAdr = mimHeader.Lpafter

                    ' For group 0 in milling output, each element is written, closed and sent to
                    ' the milling plot on its own. The file is reopened unless this was the
                    ' group's last element index.
                    If EfMillingModel And MillingCutCondisionOutput And currentGroupID = 0 And changeCheck Then
                        If FileCloseMgPltInFile(TO_UNIT_NO) = False Then
                            MsgBox(My.Resources.str1467)
                            Exit Function
                        End If
                        jFileOpenFlag = False
                        ret = PlotToMilling(False)
                        If ret = False Then
                            MsgBox(My.Resources.str1467)
                            Exit Function
                        End If
                        If nIndex2 <> groupData.uiCount - 1 Then

                            If FileOpenMgPltInFile() = False Then
                                FileClose(ElMgPltFile)
                                MsgBox(My.Resources.str1467)
                                Exit Function
                            Else
                                jFileOpenFlag = True
                            End If
                        End If
                        changeCheck = False
                    End If
                Next
                ' Other groups are sent as a whole once all their elements are written. Hatching
                ' of type 1 in such a group is refused with a message.
                If EfMillingModel And MillingCutCondisionOutput And currentGroupID <> 0 And changeCheck Then
                    If NowCutCondition_grdCondSet.mHatchingSetFlag And NowCutCondition_grdCondSet.mHatchType = 1 Then
                        MsgBox(My.Resources.str1464)

                        FileClose(ElMgPltFile)
                        Exit Function
                    End If
                    If FileCloseMgPltInFile(TO_UNIT_NO) = False Then
                        MsgBox(My.Resources.str1467)
                        Exit Function
                    End If
                    jFileOpenFlag = False
                    ret = PlotToMilling(False)
                    If ret = False Then
                        MsgBox(My.Resources.str1467)
                        Exit Function
                    End If
                End If
                ' Move To Next Element data Area

                If EfMillingModel And MillingCutCondisionOutput And changeCheck = False Then
                    ' When nothing of this layer was written in the group, the open file is closed
                    ' if the temporary file exists, and the flag is cleared so the next group
                    ' opens a fresh file.
                    If Dir(GetFileFullPath("MillingImPlot.tmp"), FileAttribute.Normal) <> "" Then
                        FileClose(ElMgPltFile)
                    End If
                    jFileOpenFlag = False
                End If
                nowAdrlpstart = groupData.Lpafter
            Loop
            ' Restoring the resume flag lets the next layer skip up to the same element again.
            EfTestBeforeAdr = retFlag
        Next
        SerialPlotByLayer = True
    End Function

    ' := レイヤデータをもとにして、パラレルカットをするための関数
    Public Function ParallelPlotByLayer() As Boolean
        ' Cuts each output layer pass by pass: every condition entry, and each repeat of it, is
        ' applied to every element of the layer before moving on. It follows the same return rules
        ' as the serial routine.
        Dim Repeat As Boolean
        Dim ret As Boolean

        Dim nIndex As Short
        Dim LIndex As Integer
        Dim nIndex2 As Integer
        Dim toKeyID As Short
        Dim JokenReload As Boolean
        Dim JokenIndex2 As Short
        Dim groupData As M_GroupData
        Dim mimHeader As M_MinData
        Dim mimAdr As IntPtr

        ' midagiCount starts at 1 and rises with each milling file closed during a pass; a value
        ' above 1 means there is output to send to the milling plot.
        Dim midagiCount As Short = 1

        ParallelPlotByLayer = False

        ' In test mode the counters are cleared only on a fresh start with no resume element;
        ' otherwise everything is reset here. lMimCounter is cleared again just below in either
        ' case.
        If EfTest = True Then
            If lTestMimAdr = System.IntPtr.Zero Then '再スタート
                lMimCounter = 0
                '操作パネルのカットカウンタクリア
                lCutTotalCounter = 0
            End If
        Else
            EfHeizukeiStart = True
            ElCounter = 0 'PRESS KEY Index & Condintion Counter
            lMimCounter = 0
            lCutTotalCounter = 0
            JokenIndex2 = 0
        End If


        If LayerDataEdit.CheckLayerDataExists(Eizumenid) Then Exit Function

        lMimCounter = 0
        ElGroupAdr = EtDataMemAdr.Sog

        If EfTestComp = True Then EfTestBeforeAdr = True

        For LIndex = 0 To layerTableData(Eizumenid).Count - 1
            If layerTableData(Eizumenid)(LIndex).output = False Then
                Continue For
            End If

            toKeyID = layerTableData(Eizumenid)(LIndex).conditionID

            ' The layer's condition is loaded into NowCondition before the pass loop reads it.
            setCutConditionByConditionID(toKeyID)

            EtDataMemAdr = Etmemory(Eizumenid)
            If Not (IsRetryRoller = True) Then
            End If
            ElTotalCutCounts = getCutCountForConditionID(toKeyID)

            Dim currentLayerID As Short
            Dim currentGroupID As Short
            Dim nowAdrlpstart As IntPtr
            Dim retFlag As Boolean
            Dim jFileOpenFlag As Boolean
            Dim changeGroupFlag As Boolean

            JokenReload = True
            currentLayerID = layerTableData(Eizumenid)(LIndex).layerID
            ' ElCounter restarts at 0 for each layer and steps through NowCondition until an entry
            ' with PenNo 0.
            ElCounter = 0
            Do While NowCondition(ElCounter).PenNo

                'エレメントのカット回数を制御
                If Not MillingCutCondisionOutput Then
                    PenUpSet()
                    EfHeizukeiStart = False '段取り済フラグOFF
                End If

                ' Repeat is True for the first output of the layer; after that it is True only
                ' when this entry differs from the previous one. Example: two entries with equal
                ' settings give Repeat False, so the second pass reuses the condition.
                If JokenReload Then
                    Repeat = True

                ElseIf JokenIndex2 <> ElCounter Then
                    Repeat = CheckJokenConditionMatch(ElCounter, JokenIndex2)
                    Repeat = Not Repeat
                Else
                    Repeat = False
                End If
                For nIndex = 1 To NowCondition(ElCounter).Number

                    ' CutterBreakCheck runs once before each pass over the layer.
                    CutterBreakCheck()

                    ' Each pass rescans all groups from the start, skipping elements of other
                    ' layers, and restarts resume skipping from retFlag.
                    nowAdrlpstart = Etmemory(Eizumenid).Sog
                    retFlag = EfTestBeforeAdr

                    Do While nowAdrlpstart <> System.IntPtr.Zero

                        GetGroup2(groupData, nowAdrlpstart)
                        mimAdr = groupData.Lpstart

                        currentGroupID = groupData.uiGroupID

                        If (EfMillingModel And MillingCutCondisionOutput) And (jFileOpenFlag = False) Then
                            ret = MillingPlotModule.FileOpenMgPltInFile
                            If ret = False Then
                                FileClose(ElMgPltFile)
                                Exit Function
                            Else
                                jFileOpenFlag = True
                            End If
                        End If
                        changeGroupFlag = False

                        For nIndex2 = 0 To groupData.uiCount - 1

                            If mimAdr = System.IntPtr.Zero Then
                                Exit For 'MIM COUNT
                            End If

                            GetMim2(mimHeader, mimAdr)

                            If currentLayerID <> mimHeader.uiLayerID Then
                                mimAdr = mimHeader.Lpafter
                                Continue For
                            End If

                            If EfTestComp = True Then
                                If EfTestBeforeAdr Then
                                    If mimAdr = lTestMimAdr Then
                                        EfTestBeforeAdr = False
                                    End If
                                    mimAdr = mimHeader.Lpafter
                                    Continue For
                                End If
                            End If

                            ErEndX = 99999999.9999
                            ErEndY = 99999999.9999
                            EfHeizukeiStart = True

                            lNowMimAdr = mimAdr

                            ElMimAdr = mimAdr

                            GetMim2(EtDrawDataHeader, mimAdr)

                            ElDataAdr = mimHeader.Lpstart

                            ret = OutPutElementData(mimHeader.Lpstart, mimHeader.uiCount, Repeat)

                            If ret = False Then
                                Exit Function
                            Else
                                ' Repeat is cleared after the first element, so only the first
                                ' element of a pass carries the condition.
                                Repeat = False
                                JokenReload = False
                                changeGroupFlag = True
                            End If

                            lMimCounter = lMimCounter + 1

                            If EfTest = False Then
                                'プログレスバーの値を更新
                                If lTotalMim <> 0 Then
                                    Sending.Gauge1.Value = Int((lMimCounter / lTotalMim) * 100)

                                    Sending.Label2.Text = Sending.Gauge1.Value.ToString & "%"
                                End If
                                System.Windows.Forms.Application.DoEvents()
                            End If

                            If EfPlotCancel Then
                                If EfMillingModel And MillingCutCondisionOutput Then
                                    If jFileOpenFlag Then
                                        FileClose(ElMgPltFile)
                                    End If
                                End If
                                ParallelPlotByLayer = True
                                Exit Function
                            Else
                                lCutTotalCounter = lCutTotalCounter + 1
                            End If

                            ElMimAdr_Next:
                            mimAdr = mimHeader.Lpafter
                            ' For group 0 in milling output each element is closed into its own
                            ' file, numbered by midagiCount. The file is reopened unless this was
                            ' the group's last element index.
                            If EfMillingModel And MillingCutCondisionOutput And currentGroupID = 0 And changeGroupFlag Then
                                If FileCloseMgPltInFile(midagiCount) = False Then
                                    Exit Function
                                End If
                                jFileOpenFlag = False

                                If nIndex2 <> groupData.uiCount - 1 Then
                                    If FileOpenMgPltInFile() = False Then
                                        FileClose(ElMgPltFile)
                                        Exit Function
                                    Else
                                        jFileOpenFlag = True
                                    End If
                                End If
                                changeGroupFlag = False
                                midagiCount = midagiCount + 1
                            End If
                        Next
                        If EfMillingModel And MillingCutCondisionOutput And currentGroupID <> 0 And changeGroupFlag Then
                            If FileCloseMgPltInFile(midagiCount) = False Then
                                Exit Function
                            End If
                            jFileOpenFlag = False
                            changeGroupFlag = False
                            midagiCount = midagiCount + 1
                        End If
                        ' Move To Next Element data Area
                        nowAdrlpstart = groupData.Lpafter
                    Loop

                    ' After all groups of a pass are written, the closed files are sent in one
                    ' PlotToMilling call and the file number restarts at 1.
                    If EfMillingModel And MillingCutCondisionOutput Then
                        If midagiCount <> 1 Then
                            ret = PlotToMilling(False)
                            If ret = False Then Exit Function
                            midagiCount = 1
                        End If
                    End If
                    EfTestBeforeAdr = retFlag

                    If EfAllPen Then
                        Exit For
                    End If

                    '全カット済みとする
                    If EfMillingModel And MillingCutCondisionOutput Then
                        Exit For
                    End If
                Next
                ' JokenIndex2 lets the next entry be compared against this one.
                JokenIndex2 = ElCounter

                ElCounter = ElCounter + 1

                '全ペンOKの時の動き
                If EfAllPen Then
                    Exit Do
                End If

                '全カット済みとする
                If EfMillingModel And MillingCutCondisionOutput Then
                    Exit Do
                End If
            Loop

        Next

        ParallelPlotByLayer = True

    End Function

    Public Function CheckJokenConditionMatch(ByVal Index1 As Short, ByVal Index2 As Short) As Boolean
        ' Returns True only when both indices are non-negative and the two NowCondition entries
        ' agree on Press, PenNo, Speed, CutDown, CutDir, Rpm, ZSpeed, VUncut and VOffset; the
        ' first differing field returns False. The plot routines negate the result to decide
        ' whether a condition must be resent.
        CheckJokenConditionMatch = False
        If (Index1 < 0) Or (Index2 < 0) Then
            Exit Function
        End If

        If NowCondition(Index1).Press <> NowCondition(Index2).Press Then
            Exit Function

        End If

        If NowCondition(Index1).PenNo <> NowCondition(Index2).PenNo Then
            Exit Function

        End If

        If NowCondition(Index1).Speed <> NowCondition(Index2).Speed Then
            Exit Function

        End If

        If NowCondition(Index1).CutDown <> NowCondition(Index2).CutDown Then
            Exit Function

        End If

        If NowCondition(Index1).CutDir <> NowCondition(Index2).CutDir Then
            Exit Function

        End If

        If NowCondition(Index1).Rpm <> NowCondition(Index2).Rpm Then
            Exit Function

        End If

        If NowCondition(Index1).ZSpeed <> NowCondition(Index2).ZSpeed Then
            Exit Function

        End If

        If NowCondition(Index1).VUncut <> NowCondition(Index2).VUncut Then
            Exit Function

        End If

        If NowCondition(Index1).VOffset <> NowCondition(Index2).VOffset Then
            Exit Function

        End If

        CheckJokenConditionMatch = True
    End Function

    'コマンド発行管理関数（コマンドコントロール用）
    Public Function checkCombLineCommand() As Boolean
        ' The outcome is carried in pCombCheckFlag and pCombCommandFlag, not in the return value.
        ' pCombCommandFlag is raised when a run of close, nearly aligned type-1 elements ends at
        ' the current element; pCombCheckFlag is cleared only by the serial plot routine at each
        ' group.
        pCombCommandFlag = False

        '連結コピーは最初と最後を接続してはいけないので、はずす
        If EtDrawDataGroup.LinkCopyCount > 0 Or EtDrawDataGroup.LinkCopySourceGroupID > 0 Then
            Exit Function
        End If

        'データ作成時と描画時でコーナーの大きさにより差がでないように、分布特徴で決定
        If EtDrawDataElement.uiType = 1 And EtDrawDataNextElement.uiType = 1 Then
            If checkCombLineErrRange() Then
                pCombCheckFlag = True
            Else
                If pCombCheckFlag = True Then
                    pCombCommandFlag = True
                End If
            End If
        Else
            If pCombCheckFlag = True Then
                pCombCommandFlag = True
            End If
        End If
    End Function

    Public Function checkCombLineErrRange() As Boolean
        ' Compares EtDrawDataElement with EtDrawDataNextElement. The result is True only when the
        ' gap from the current end point to the next start point is below MakeLineDis and their
        ' directions differ by less than MakeLineDeg degrees.
        checkCombLineErrRange = False

        Dim len2Line, kaku2Line, kaku1LineNext As Double

        '２要素間の長さを求める
        len2Line = Math.Sqrt(System.Math.Pow(EtDrawDataNextElement.X1 - EtDrawDataElement.X2, 2) + Math.Pow(EtDrawDataNextElement.Y1 - EtDrawDataElement.Y2, 2))
        '２つの要素の角度を求める
        kaku2Line = Math.Atan2(EtDrawDataElement.Y2 - EtDrawDataElement.Y1, EtDrawDataElement.X2 - EtDrawDataElement.X1)
        ' Example: current (0,0)-(10,0) points at 0 degrees; next (10.01,0)-(20,1) points at about
        ' 5.72 degrees with a gap of 0.01, so limits of 0.1 and 10 give True.
        kaku1LineNext = Math.Atan2(EtDrawDataNextElement.Y2 - EtDrawDataNextElement.Y1, EtDrawDataNextElement.X2 - EtDrawDataNextElement.X1)

        Dim DekakuDeg2Line, DekakuDeg1LineNext As Double
        '角度を度数表示にする
        DekakuDeg2Line = kaku2Line * 180.0 / Math.PI
        DekakuDeg1LineNext = kaku1LineNext * 180.0 / Math.PI

        Dim diffkaku As Double

        If len2Line < INIFileData.Other.MakeLineDis Then
            ' Subtracting the smaller angle from the larger gives a non-negative difference in
            ' degrees; Atan2 keeps each angle within -180 to 180.
            If DekakuDeg2Line > DekakuDeg1LineNext Then
                diffkaku = DekakuDeg2Line - DekakuDeg1LineNext
                If diffkaku < INIFileData.Other.MakeLineDeg Then
                    checkCombLineErrRange = True
                End If
            Else
                diffkaku = DekakuDeg1LineNext - DekakuDeg2Line
                If diffkaku < INIFileData.Other.MakeLineDeg Then
                    checkCombLineErrRange = True
                End If
            End If
        End If
    End Function
End Module

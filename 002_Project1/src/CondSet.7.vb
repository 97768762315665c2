' Loads one cutting condition into the CondSet form's editing controls, or registers a new one
' when no stored row matches. JokenCheck first finds the condition row in grdCondSet, by condition
' number or by the selected material and thickness IDs. It then fills the shared EobjSetProp
' settings either from that grid row or from Etmemory(Eizumenid), depending on fOldDontRewrite.
' The per-step rows go into both EditGrid and the TempCondition array, and the remaining form
' controls are set from the same data. The VB6 alias supplies the Format calls used for the
' one-decimal text fields.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Class CondSet
    Inherits System.Windows.Forms.Form
#Region "Joken Table Ç≈égópÇ∑ÇÈÉçÅ[ÉJÉã ïœêî"
    ''' <summary>
    ''' Shares its state with the rest of the form: lCondNo, NewJokenTable, MaxJokenRows,
    ''' TempCondition and EobjSetProp are all left set for later code. fOldDontRewrite chooses
    ''' between reading the stored tables and redisplaying values already held in memory.
    ''' testCutConditionNameModeFlag chooses how the row is found.
    ''' </summary>
    Private Sub JokenCheck()
        Dim i As Short
        Dim j As Short
        Dim lCheckFlag As Boolean
        Dim lCheckRow As Short
        Dim SubDiv(2) As String
        Dim Row As Short
        Dim lTop As Short
        Dim lBottom As Short
        Dim l_Idx As Short
        Dim strRet As String
        Dim strA As String

        ' While this trap is active, any failing statement jumps to JokenCheck_Error and then
        ' carries on with the next statement, so one bad cell does not stop the load.
        On Error GoTo JokenCheck_Error

        lCheckFlag = False

        lCheckRow = -1

        ' DispProcess is held True for the whole time code writes into EditGrid and is reset
        ' afterwards, so other code can tell these writes apart from user edits.
        DispProcess = True
        EditGrid.Enabled = True

        ' When fOldDontRewrite is True, TempCondition keeps its contents because it is replayed
        ' into EditGrid further down.
        If fOldDontRewrite = True Then GoTo Label1

        ' Clears the step records in TempCondition and the visible step grid before new rows are
        ' loaded, so rows from a previously shown condition cannot remain.
        For i = 0 To 100
            TempCondition(i).Press = 0
            TempCondition(i).Number = 0
            TempCondition(i).Speed = 0
            TempCondition(i).PenNo = 0
            TempCondition(i).CutNo = 0
            TempCondition(i).CutDown = 0
            TempCondition(i).CutDir = 0
            TempCondition(i).Rpm = 0
            TempCondition(i).ZSpeed = 0
            TempCondition(i).VUncut = 0#
            TempCondition(i).VOffset = 0#

            ' TempCondition is cleared through index 100, but EditGrid cells are cleared only for
            ' rows 0 to 99 and columns 0 to 8.
            If i < 100 Then
                For j = 0 To 8
                    EditGrid(j, i).Value = ""
                Next j
            End If
        Next i
Label1:
        DispProcess = False

        ' The minimum-diameter controls are blanked first, so they stay empty when the early exit
        ' below is taken for a new condition.
        MinDiameter_Text.Text = ""
        MinArcRadius_Text.Text = ""
        MinDiameterPress_Text.Text = ""
        MinDiameterSpeed_Text.Text = ""
        MinDiameterToolNum_Text.Text = ""
        MinDiameterOutputPen_Label.Checked = False
        MinDiameterOutputCut_Label.Checked = False
        MinDiameterBlade_Combo.SelectedIndex = -1
        ' In name mode the existing lCondNo is the lookup key. Otherwise lCondNo is reset and the
        ' row is found by the selected material and thickness IDs, and lCondNo is read from that
        ' row later.
        If testCutConditionNameModeFlag = True Then
            Row = FindCondSetID(lCondNo)
        Else
            lCondNo = 0

            Row = FindCondSet(lSelZaiID, lSelAtuID)
        End If



        ' A Row of -1 means no stored condition matches, so a new table entry is created and the
        ' editing values are reset to defaults.
        If Row = -1 Then
            If testCutConditionNameModeFlag = False Then
                ' Outside name mode a new number is one above the current maximum, for example 7
                ' when the highest stored number is 6.
                lCondNo = GetMaxcondno() + 1
            End If
            ' The step rows were already cleared above unless fOldDontRewrite is set, so a new
            ' condition starts with an empty step grid.
            AddTable((lCondNo))

            ' NewJokenTable tells later code that this condition has just been added and was not
            ' loaded from storage.
            NewJokenTable = True
            EobjSetProp.Deg1 = 0
            EobjSetProp.Deg2 = 0
            EobjSetProp.Deg3 = 0
            EobjSetProp.Deg4 = 0
            EobjSetProp.Deg5 = 0
            EobjSetProp.Deg6 = 0
            EobjSetProp.subDeg1 = 0
            EobjSetProp.subDeg2 = 0
            EobjSetProp.subDeg3 = 0
            EobjSetProp.subDeg4 = 0
            EobjSetProp.subDeg5 = 0
            EobjSetProp.subDeg6 = 0
            ' The end position defaults to EndID 4 with offsets of 100 in X and Y. Every other
            ' property starts at zero or False.
            EobjSetProp.EndID = 4
            EobjSetProp.Endx = 100
            EobjSetProp.Endy = 100
            EobjSetProp.StPress = 0
            EobjSetProp.Work = False
            EobjSetProp.OreCh = False
            EobjSetProp.OreLen = 0
            EobjSetProp.Sita = False
            EobjSetProp.mUseOut = 0
            EobjSetProp.mAdStEnd = 0
            ' Drill
            EobjSetProp.mDrill = 0
            EobjSetProp.mJointSet = 0
            EobjSetProp.mJointNum = 0
            EobjSetProp.mJointL = 0.0
            EobjSetProp.mJointH = 0.0
            EobjSetProp.mJointPause = 0
            EobjSetProp.mWorkThickness = 0
            EobjSetProp.mFinishCut = 0
            EobjSetProp.mFinishOffset = 0
            '2008/09/24
            EobjSetProp.mHatching = 0
            EobjSetProp.mHatchSpace = 0
            EobjSetProp.mHatchType = 0
            EobjSetProp.mHatchRemain = 0
            VCutPosL_Option.Checked = False
            VCutPosR_Option.Checked = False

            EobjSetProp.vZdownPos = 0

            EobjSetProp.vFoldW = 0
            EobjSetProp.MinimumDiameter = 0
            EobjSetProp.PlusCutTimes = 0
            EobjSetProp.vPos = 0
            EobjSetProp.vDir = 0
            ' This exit comes before the closing steps, so the combo boxes, copy button and grid
            ' focus are not set on this path.
            Exit Sub
        End If

        NewJokenTable = False

        If testCutConditionNameModeFlag = False Then
            ' Column 2 of the found grdCondSet row holds the condition number that links the row
            ' to its step rows in grdJoken.
            lCondNo = Val(grdCondSet.Item(2, Row).Value)
        End If

        ' When fOldDontRewrite is set, the settings come from the in-memory record
        ' Etmemory(Eizumenid) rather than from the grid row, so unsaved values are kept.
        If fOldDontRewrite = False Then GoTo Label2

        EobjSetProp.Deg1 = Etmemory(Eizumenid).Deg1
        EobjSetProp.Deg2 = Etmemory(Eizumenid).Deg2
        EobjSetProp.Deg3 = Etmemory(Eizumenid).Deg3
        EobjSetProp.Deg4 = Etmemory(Eizumenid).Deg4
        EobjSetProp.Deg5 = Etmemory(Eizumenid).Deg5
        EobjSetProp.Deg6 = Etmemory(Eizumenid).Deg6
        EobjSetProp.subDeg1 = Etmemory(Eizumenid).subDeg1
        EobjSetProp.subDeg2 = Etmemory(Eizumenid).subDeg2
        EobjSetProp.subDeg3 = Etmemory(Eizumenid).subDeg3
        EobjSetProp.subDeg4 = Etmemory(Eizumenid).subDeg4
        EobjSetProp.subDeg5 = Etmemory(Eizumenid).subDeg5
        EobjSetProp.subDeg6 = Etmemory(Eizumenid).subDeg6
        EobjSetProp.EndID = Etmemory(Eizumenid).EndPosID
        EobjSetProp.Endx = Etmemory(Eizumenid).EndOffsetX
        EobjSetProp.Endy = Etmemory(Eizumenid).EndOffsetY
        EobjSetProp.StPress = Etmemory(Eizumenid).StartPress
        EobjSetProp.Work = Etmemory(Eizumenid).Work
        EobjSetProp.OreCh = Etmemory(Eizumenid).BreakCheck
        EobjSetProp.OreLen = Etmemory(Eizumenid).BreakLength
        ' PORCUT is converted with CBool, so any nonzero value becomes True.
        EobjSetProp.Sita = CBool(Etmemory(Eizumenid).PORCUT)
        EobjSetProp.mUseOut = Etmemory(Eizumenid).mUseOut

        EobjSetProp.mAdStEnd = Etmemory(Eizumenid).mAdStEnd
        EobjSetProp.MinimumDiameter = Etmemory(Eizumenid).MinimumDiameter
        EobjSetProp.PlusCutTimes = Etmemory(Eizumenid).PlusCutTimes
        ' Drill
        EobjSetProp.mDrill = Etmemory(Eizumenid).mDrill
        EobjSetProp.mJointSet = Etmemory(Eizumenid).mJointSet
        EobjSetProp.mJointNum = Etmemory(Eizumenid).mJointNum
        EobjSetProp.mJointL = Etmemory(Eizumenid).mJointL
        EobjSetProp.mJointH = Etmemory(Eizumenid).mJointH
        EobjSetProp.mJointPause = Etmemory(Eizumenid).mJointPause
        EobjSetProp.mWorkThickness = Etmemory(Eizumenid).mWorkThickness
        EobjSetProp.mFinishCut = Etmemory(Eizumenid).mFinishCut
        EobjSetProp.mFinishOffset = Etmemory(Eizumenid).mFinishOffset
        '2008/09/24
        EobjSetProp.mHatching = Etmemory(Eizumenid).mHatching
        EobjSetProp.mHatchSpace = Etmemory(Eizumenid).mHatchSpace
        EobjSetProp.mHatchType = Etmemory(Eizumenid).mHatchType
        EobjSetProp.mHatchRemain = Etmemory(Eizumenid).mHatchRemain
        EobjSetProp.vZdownPos = Etmemory(Eizumenid).vZdownPos
        EobjSetProp.vFoldW = Etmemory(Eizumenid).vFoldW

        '2014/07/11, 04/11
        EobjSetProp.vPos = Etmemory(Eizumenid).vPos
        EobjSetProp.vDir = Etmemory(Eizumenid).vDir

        ' Jumps past the grid read so that the values just copied from memory are not overwritten.
        GoTo Label12

Label2:
        ' Val returns 0 for an empty or non-numeric cell, so a missing column value becomes 0
        ' rather than raising an error. Columns 13 to 48 of grdCondSet map one-to-one onto the
        ' properties.
        EobjSetProp.StPress = Val(grdCondSet.Item(13, Row).Value)
        ' Sita, Work and OreCh are Boolean, so a numeric cell value of 0 gives False and any other
        ' number gives True.
        EobjSetProp.Sita = Val(grdCondSet.Item(14, Row).Value)
        EobjSetProp.Deg1 = Val(grdCondSet.Item(15, Row).Value)
        EobjSetProp.Deg2 = Val(grdCondSet.Item(16, Row).Value)
        EobjSetProp.Deg3 = Val(grdCondSet.Item(17, Row).Value)
        EobjSetProp.Deg4 = Val(grdCondSet.Item(18, Row).Value)
        EobjSetProp.Deg5 = Val(grdCondSet.Item(19, Row).Value)
        EobjSetProp.Deg6 = Val(grdCondSet.Item(20, Row).Value)
        EobjSetProp.EndID = Val(grdCondSet.Item(21, Row).Value)
        EobjSetProp.Endx = Val(grdCondSet.Item(22, Row).Value)
        EobjSetProp.Endy = Val(grdCondSet.Item(23, Row).Value)
        EobjSetProp.Work = Val(grdCondSet.Item(24, Row).Value)
        EobjSetProp.OreCh = Val(grdCondSet.Item(25, Row).Value)
        EobjSetProp.OreLen = Val(grdCondSet.Item(26, Row).Value)
        EobjSetProp.subDeg1 = Val(grdCondSet.Item(27, Row).Value)
        EobjSetProp.subDeg2 = Val(grdCondSet.Item(28, Row).Value)
        EobjSetProp.subDeg3 = Val(grdCondSet.Item(29, Row).Value)
        EobjSetProp.subDeg4 = Val(grdCondSet.Item(30, Row).Value)
        EobjSetProp.subDeg5 = Val(grdCondSet.Item(31, Row).Value)
        EobjSetProp.subDeg6 = Val(grdCondSet.Item(32, Row).Value)
        ' PlusCutTimes is read from column 34 and MinimumDiameter from column 33, the reverse of
        ' their order in the statements.
        EobjSetProp.PlusCutTimes = Val(grdCondSet.Item(34, Row).Value)
        EobjSetProp.MinimumDiameter = Val(grdCondSet.Item(33, Row).Value)
        EobjSetProp.mUseOut = Val(grdCondSet.Item(35, Row).Value)
        EobjSetProp.mAdStEnd = Val(grdCondSet.Item(36, Row).Value)
        EobjSetProp.mJointSet = Val(grdCondSet.Item(37, Row).Value)
        EobjSetProp.mJointNum = Val(grdCondSet.Item(38, Row).Value)
        EobjSetProp.mJointL = Val(grdCondSet.Item(39, Row).Value)
        EobjSetProp.mJointH = Val(grdCondSet.Item(40, Row).Value)
        EobjSetProp.mJointPause = Val(grdCondSet.Item(41, Row).Value)
        EobjSetProp.mFinishCut = Val(grdCondSet.Item(42, Row).Value)
        EobjSetProp.mFinishOffset = Val(grdCondSet.Item(43, Row).Value)
        EobjSetProp.mWorkThickness = Val(grdCondSet.Item(44, Row).Value)
        EobjSetProp.vZdownPos = Val(grdCondSet.Item(45, Row).Value)
        EobjSetProp.vFoldW = Val(grdCondSet.Item(46, Row).Value)

        EobjSetProp.vPos = Val(grdCondSet.Item(47, Row).Value)
        EobjSetProp.vDir = Val(grdCondSet.Item(48, Row).Value)

Label12:
        ' FindJoken gives the first grdJoken row for lCondNo, or -1 when the condition has no step
        ' rows. It is only used by the grid scan below.
        l_Idx = FindJoken(lCondNo)

        ' Redisplays the step rows kept in TempCondition. MaxJokenRows is not recalculated here,
        ' so it must still hold the row count from the earlier load.
        If fOldDontRewrite = True Then
            DispProcess = True
            For i = 0 To MaxJokenRows - 1
                EditGrid.Item(0, i).Value = CStr(TempCondition(i).Press)
                EditGrid.Item(1, i).Value = CStr(TempCondition(i).Speed)
                EditGrid.Item(2, i).Value = CStr(TempCondition(i).Number)
                EditGrid.Item(4, i).Value = CStr(TempCondition(i).PenNo)
                EditGrid.Item(5, i).Value = CStr(TempCondition(i).CutDown)
                If CFGFileData.Config.Milling = True Then
                    ' The direction code is converted to text and back to Short before
                    ' GetCutDirName turns it into the display name. Columns 6 to 8 are filled only
                    ' when the configuration enables milling.
                    EditGrid.Item(6, i).Value = GetCutDirName(CShort(CStr(TempCondition(i).CutDir)))
                    EditGrid.Item(7, i).Value = CStr(TempCondition(i).Rpm)
                    EditGrid.Item(8, i).Value = CStr(TempCondition(i).ZSpeed)

                End If
                ' The current cell is moved to the cutter column of each row before its cutter
                ' name is written.
                EditGrid.CurrentCell = EditGrid.Item(3, i)
                EditGrid.Item(3, i).Value = GetCutterName(TempCondition(i).CutNo)
                EditGrid.Item(10, i).Value = CStr(TempCondition(i).VUncut)
                EditGrid.Item(11, i).Value = CStr(TempCondition(i).VOffset)
            Next i
            DispProcess = False
        End If

        ' Loads the step rows from grdJoken and rebuilds MaxJokenRows from zero. When l_Idx is -1
        ' nothing is loaded, and EditGrid keeps whatever the clearing loop left.
        If fOldDontRewrite = False And l_Idx <> -1 Then
            DispProcess = True
            MaxJokenRows = 0
            lTop = grdJoken.Rows.Count
            lBottom = 0

            ' The scan runs from l_Idx up to the second-to-last grid row. With 10 rows and l_Idx
            ' 4, it checks rows 4 to 8.
            For i = l_Idx To lTop - 2
                ' A condition's step rows must be contiguous in grdJoken. The scan stops at the
                ' first row with a different number, so later rows with the same number are not
                ' loaded.
                If CShort(grdJoken.Item(0, i).Value) = lCondNo Then
                    EditGrid.Item(0, lBottom).Value = grdJoken.Item(1, i).Value
                    TempCondition(lBottom).Press = Val(grdJoken.Item(1, i).Value)
                    EditGrid.Item(1, lBottom).Value = grdJoken.Item(5, i).Value
                    TempCondition(lBottom).Speed = Val(grdJoken.Item(5, i).Value)
                    EditGrid.Item(2, lBottom).Value = grdJoken.Item(2, i).Value
                    TempCondition(lBottom).Number = Val(grdJoken.Item(2, i).Value)
                    EditGrid.Item(4, lBottom).Value = grdJoken.Item(3, i).Value
                    TempCondition(lBottom).PenNo = Val(grdJoken.Item(3, i).Value)
                    EditGrid.Item(5, lBottom).Value = grdJoken.Item(6, i).Value
                    TempCondition(lBottom).CutDown = Val(grdJoken.Item(6, i).Value)
                    ' grdJoken column 4 holds the cutter number, which EditGrid shows as a name
                    ' while TempCondition keeps the number.
                    EditGrid.Item(3, lBottom).Value = GetCutterName(CShort(grdJoken.Item(4, i).Value))

                    TempCondition(lBottom).CutNo = Val(grdJoken.Item(4, i).Value)
                    If CFGFileData.Config.Milling = True Then
                        EditGrid.Item(6, lBottom).Value = GetCutDirName(CShort(grdJoken.Item(7, i).Value))
                        EditGrid.Item(7, lBottom).Value = grdJoken.Item(8, i).Value
                        EditGrid.Item(8, lBottom).Value = grdJoken.Item(9, i).Value
                    End If
                    ' Direction, rpm and Z speed are stored in TempCondition even when milling is
                    ' off, so they are kept although they are not shown.
                    TempCondition(lBottom).CutDir = Val(grdJoken.Item(7, i).Value)
                    TempCondition(lBottom).Rpm = Val(grdJoken.Item(8, i).Value)
                    TempCondition(lBottom).ZSpeed = Val(grdJoken.Item(9, i).Value)
                    EditGrid.Item(10, lBottom).Value = grdJoken.Item(10, i).Value
                    TempCondition(lBottom).VUncut = Val(grdJoken.Item(10, i).Value)
                    EditGrid.Item(11, lBottom).Value = grdJoken.Item(11, i).Value
                    TempCondition(lBottom).VOffset = Val(grdJoken.Item(11, i).Value)
                Else
                    Exit For
                End If
                lBottom = lBottom + 1
                ' lBottom and MaxJokenRows rise together, so three matching rows fill EditGrid
                ' rows 0 to 2 and leave MaxJokenRows at 3.
                MaxJokenRows = MaxJokenRows + 1
            Next i
            DispProcess = False
        End If

        Dim kk As Short


        ' These fields are read straight from grdCondSet on both paths, even when the other
        ' settings came from memory. After a new condition the early exit skips them.
        MinDiameter_Text.Text = grdCondSet.Item(3, Row).Value
        MinArcRadius_Text.Text = grdCondSet.Item(4, Row).Value
        MinDiameterPress_Text.Text = grdCondSet.Item(5, Row).Value
        MinDiameterSpeed_Text.Text = grdCondSet.Item(6, Row).Value
        ' Column 9 holds the blade number passed to DispCutter, and Val turns a blank cell into 0.
        kk = Val(grdCondSet.Item(9, Row).Value)
        DispCutter(kk)
        ' Column 8 chooses the output type: a value of 1 selects cut output, and any other value,
        ' including blank, selects pen output.
        If Val(grdCondSet.Item(8, Row).Value) = 1 Then
            MinDiameterOutputPen_Label.Checked = False
            MinDiameterOutputCut_Label.Checked = True
        Else
            MinDiameterOutputCut_Label.Checked = False
            MinDiameterOutputPen_Label.Checked = True
        End If
        MinDiameterToolNum_Text.Text = grdCondSet.Item(7, Row).Value
        If grdCondSet.Item(10, Row).Value = "0" Or grdCondSet.Item(10, Row).Value = "False" Then

        Else

        End If

        ' The start-pressure controls can be used only when the plotter configuration enables
        ' starting pressure. A nonzero StPress ticks the box and sets EfStartPress to match.
        StartPenPressCorrect_Text.Text = CStr(EobjSetProp.StPress)
        If CFGFileData.Config.StartingPressure = False Then
            StartPenPressCorrect_Check.Checked = False
            StartPenPressCorrect_Check.Enabled = False
            StartPenPressCorrect_Text.Enabled = False
        Else
            StartPenPressCorrect_Check.Enabled = True
            StartPenPressCorrect_Text.Enabled = True
            If EobjSetProp.StPress <> 0 Then
                StartPenPressCorrect_Check.Checked = True
                EfStartPress = True
            Else
                StartPenPressCorrect_Check.Checked = False
                EfStartPress = False
            End If
        End If

        ' Copies the seven configured arc-angle limits into three blocks of SitaMax and SitaMin.
        ' For i = 2, the same config value goes to indices 2, 9 and 16, filling 0 to 20.
        For i = 0 To 6
            strA = Str(i + 1)

            SitaMax(i) = CFGFileData.Config.ArcThetaMax(i)
            SitaMin(i) = CFGFileData.Config.ArcThetaMin(i)

            ' CiRCLE J-MIRROR
            SitaMax(i + 7) = CFGFileData.Config.ArcThetaMax(i)
            SitaMin(i + 7) = CFGFileData.Config.ArcThetaMin(i)

            SitaMax(i + 14) = CFGFileData.Config.ArcThetaMax(i)
            SitaMin(i + 14) = CFGFileData.Config.ArcThetaMin(i)

        Next i

        ' Head 1 boxes show Deg1 to Deg6 and head 2 boxes show subDeg1 to subDeg6. The values are
        ' shown even if the boxes are disabled below.
        CircleThetaCorrectSitaHead1Text1.Text = EobjSetProp.Deg1
        CircleThetaCorrectSitaHead1Text2.Text = EobjSetProp.Deg2
        CircleThetaCorrectSitaHead1Text3.Text = EobjSetProp.Deg3
        CircleThetaCorrectSitaHead1Text4.Text = EobjSetProp.Deg4
        CircleThetaCorrectSitaHead1Text5.Text = EobjSetProp.Deg5
        CircleThetaCorrectSitaHead1Text6.Text = EobjSetProp.Deg6

        CircleThetaCorrectSitaHead2Text1.Text = EobjSetProp.subDeg1
        CircleThetaCorrectSitaHead2Text2.Text = EobjSetProp.subDeg2
        CircleThetaCorrectSitaHead2Text3.Text = EobjSetProp.subDeg3
        CircleThetaCorrectSitaHead2Text4.Text = EobjSetProp.subDeg4
        CircleThetaCorrectSitaHead2Text5.Text = EobjSetProp.subDeg5
        CircleThetaCorrectSitaHead2Text6.Text = EobjSetProp.subDeg6

        ' Reads the Sita key from the active plotter's .cfg file in the tempString folder.
        strRet = ReadCFG("Config", "Sita", tempString & "\" & INIFileData.Plotter.UsePlotter & ".cfg")

        ' An empty Sita entry disables all twelve angle boxes and leaves the head labels as they
        ' are. Otherwise the head names are read from the same file.
        If strRet = "" Then
            CircleThetaCorrectSitaHead1Text1.Enabled = False
            CircleThetaCorrectSitaHead1Text2.Enabled = False
            CircleThetaCorrectSitaHead1Text3.Enabled = False
            CircleThetaCorrectSitaHead1Text4.Enabled = False
            CircleThetaCorrectSitaHead1Text5.Enabled = False
            CircleThetaCorrectSitaHead1Text6.Enabled = False
            CircleThetaCorrectSitaHead2Text1.Enabled = False
            CircleThetaCorrectSitaHead2Text2.Enabled = False
            CircleThetaCorrectSitaHead2Text3.Enabled = False
            CircleThetaCorrectSitaHead2Text4.Enabled = False
            CircleThetaCorrectSitaHead2Text5.Enabled = False
            CircleThetaCorrectSitaHead2Text6.Enabled = False
        Else
            CircleThetaCorrectHead1Label.Text = ReadCFG("Config", "HeadName1", tempString & "\" & INIFileData.Plotter.UsePlotter & ".cfg")
            CircleThetaCorrectHead2Label.Text = ReadCFG("Config", "HeadName2", tempString & "\" & INIFileData.Plotter.UsePlotter & ".cfg")
        End If

        ' The format gives at least one integer digit and exactly one decimal, so 12.34 shows as
        ' "12.3" and 0 shows as "0.0".
        CircleCutCountDiameter_Text.Text = VB6.Format(EobjSetProp.MinimumDiameter, "###0.0")

        CircleCutCountPlusCutTimes_Text.Text = EobjSetProp.PlusCutTimes
        If CFGFileData.Config.Milling = True Then
            ' The milling controls take their values directly from grdCondSet columns 35 to 41,
            ' not from EobjSetProp. CBool turns "0" into False and nonzero numbers into True.
            MillingUseOut_Check.Checked = CBool(grdCondSet.Item(35, Row).Value)
            MillingAdStEnd_Check.Checked = CBool(grdCondSet.Item(36, Row).Value)
            MillingJointSet_Check.Checked = CBool(grdCondSet.Item(37, Row).Value)
            MillingJointNum_Text.Text = CStr(grdCondSet.Item(38, Row).Value)
            MillingJointLong_Text.Text = VB6.Format((grdCondSet.Item(39, Row).Value), "###0.0")
            MillingJointHeight_Text.Text = VB6.Format((grdCondSet.Item(40, Row).Value), "###0.0")
            MillingJointPause_Check.Checked = CBool(grdCondSet.Item(41, Row).Value)
        End If

        ' Work thickness and V-cut fold width also come from the grid row, formatted with one
        ' decimal like the diameter field.
        WorkThickness_Text.Text = VB6.Format((grdCondSet.Item(44, Row).Value), "###0.0")

        'V-gIr
        VCutFoldW_Text.Text = VB6.Format((grdCondSet.Item(46, Row).Value), "###0.0")
        ' Column 47 equal to 1 selects the right V-cut position. Any other value, including blank,
        ' selects the left.
        Select Case Val(grdCondSet.Item(47, Row).Value)
            Case 1
                VCutPosL_Option.Checked = False
                VCutPosR_Option.Checked = True
            Case Else
                VCutPosL_Option.Checked = True
                VCutPosR_Option.Checked = False
        End Select

        'CiRCLE V-TRIPLE
        VCutTripleCheck.Checked = CBool((grdCondSet.Item(48, Row).Value))

        ' The trap is switched off here, so any error from the closing control updates goes to the
        ' caller instead of being skipped.
        On Error GoTo 0
        ' These closing steps run only when an existing condition was found. They reset grid focus
        ' and selection to the first cell and enable the material, thickness and copy controls.
        GridFocusFlag = False
        EditGrid.ClearSelection()
        EditGrid.CurrentCell = EditGrid.Item(0, 0)
        ZAICombo.Enabled = True
        ATUCombo.Enabled = True
        CopyCutCondition_Button.Enabled = True

        Exit Sub
' Marks that an error happened and records the EditGrid row that was current at the first failure.
' Later failures keep that first row.
JokenCheck_Error:
        lCheckFlag = True
        If lCheckRow = -1 Then lCheckRow = EditGrid.CurrentCell.RowIndex
        ' Resume Next continues with the statement after the failing one, so the load goes on
        ' using whatever values were already set.
        Resume Next
    End Sub
#End Region
End Class

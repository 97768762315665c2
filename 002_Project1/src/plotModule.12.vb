' Loads a cutting condition, chosen by its ID, from the CondSet form's grids into shared program
' state. The grdJoken rows that carry the ID fill TempCondition and NowCondition, one slot per
' row. The first row's tool decides which optional features count as active. The grdCondSet row
' found for the ID then fills NowCutCondition_grdCondSet and the Etmemory entry selected by
' Eizumenid. An ID of -1 takes the configured default pen pressure and speed instead of looking up
' a row, and the figure's DontRewriteDB flag decides whether earlier slots and per-figure angle,
' joint and hatch fields are cleared and rewritten.
Option Strict Off
Option Explicit On

Partial Module PlotModule
    ''' <summary>
    ''' Returns False after showing a message only when an error is raised while tempRtn is still
    ''' False. Otherwise it returns True, even when later errors were resumed past. The CondSet
    ''' grids must already be loaded, and Eizumenid must index valid Etmemory and UNewfig entries.
    ''' </summary>
    Public Function setCutConditionByConditionID(ConditionID As Short) As Boolean
        ' This is the grdCondSet row read for every condition-set value below. It is assigned only
        ' in the Else branch, so for ID -1 it keeps the Integer default of 0 and row 0 is read.
        Dim stIndex As Integer
        ' Steers the errExit handler. While False (its default, and always in the -1 path), an
        ' error ends the function with False. Once True, each error resumes at the next statement.
        Dim tempRtn As Boolean

        Dim EsFolder As String
        EsFolder = EsMyDocFolder
        If Right(EsFolder, 1) = "\" Then
            EsFolder = Left(EsFolder, Len(EsFolder) - 1)
        End If

        ' The -1 case skips FindCondSetID entirely and uses the configured default pen pressure
        ' and speed.
        If ConditionID = -1 Then        '''NOSET
            NowCondition(0).Press = 1
            NowCondition(0).Number = 1
            ' Each all-pen value is stored in the Etmemory entry and mirrored into the matching El
            ' variable, so both hold the same number.
            Etmemory(Eizumenid).AllPenPress = CFGFileData.Tool.PenPressParam.DefaultParam
            ElAllPenPress = Etmemory(Eizumenid).AllPenPress
            Etmemory(Eizumenid).AllPenSpeed = CFGFileData.Tool.PenSpeedParam.DefaultParam
            ElAllPenSpeed = Etmemory(Eizumenid).AllPenSpeed
        Else
            ' The handler is installed only after this lookup. An error inside FindCondSetID
            ' therefore finds no active handler here and goes up to the caller.
            stIndex = FindCondSetID(ConditionID)
            On Error GoTo errExit
            tempRtn = False
            ' A specific condition sets the all-pen pressure and speed to 0, not the configured
            ' defaults, again mirrored into the El variables.
            Etmemory(Eizumenid).AllPenPress = 0
            ElAllPenPress = Etmemory(Eizumenid).AllPenPress
            Etmemory(Eizumenid).AllPenSpeed = 0
            ElAllPenSpeed = Etmemory(Eizumenid).AllPenSpeed
        End If
        Etmemory(Eizumenid).MaterialNo = 0
        Etmemory(Eizumenid).AtsusaNo = 0
        ' CondNo keeps the requested ID as given, including -1.
        Etmemory(Eizumenid).CondNo = ConditionID

        'check cut condistion and set
        Dim c As Short
        Dim joken As String
        Dim i As Short
        Dim enRenzoku As String()
        ReDim enRenzoku(2)

        ' Installing the handler here also covers the -1 path, which skipped the earlier On Error
        ' statement.
        On Error GoTo errExit
        '処理条件を切断条件から検索して出力
        If UNewfig(Eizumenid).DontRewriteDB = False Then
            'まずクリアする
            For c = 0 To 100
                ' Clears all 101 slots (0 to 100) and copies each into NowCondition, so rows left
                ' by an earlier, longer condition do not linger. When DontRewriteDB is True this
                ' is skipped, and slots past those the loop below writes keep their old contents.
                TempCondition(c).UnitNo = 0
                TempCondition(c).CutNo = 0
                TempCondition(c).PenNo = 0
                TempCondition(c).Press = 0
                TempCondition(c).CutDown = 0
                TempCondition(c).Speed = 0
                TempCondition(c).Number = 0
                TempCondition(c).CutDir = 0
                TempCondition(c).Rpm = 0
                TempCondition(c).ZSpeed = 0
                TempCondition(c).VUncut = 0
                TempCondition(c).VOffset = 0
                NowCondition(c) = TempCondition(c)
            Next
        End If

        ' FindJoken gives the first grdJoken row for the ID. Under Option Strict Off the string is
        ' converted back to a number as the start of the Short loop counter.
        joken = CStr(FindJoken(ConditionID))
        c = 0
        ' Both output flags are reset on each call, and VCutConditionOutput is not set again here.
        ' CutPreviewMillingData is only ever set to True in this function, so a True from an
        ' earlier call stays.
        VCutConditionOutput = False
        MillingCutCondisionOutput = False
        ' Reads consecutive rows while their CONDNO equals the ID, because one condition may span
        ' several rows. Example: with joken 4, rows 4 and 5 carrying ID 7 and row 6 carrying 8,
        ' slots 0 and 1 are filled and the loop exits at row 6.
        For i = joken To CondSet.grdJoken.Rows.Count - 1 '2行の時もある！重要
            ' CShort on a non-numeric CONDNO cell raises an error. tempRtn is still False here, so
            ' the function shows the message and returns False.
            If CShort(CondSet.grdJoken.Item(CondSet.grdJoken_CONDNO_Column.Index, i).Value) <> ConditionID Then
                Exit For
            End If
            ' Val reads only a leading number, so a blank or text cell becomes 0 instead of
            ' raising an error.
            TempCondition(c).UnitNo = Val(CondSet.grdJoken.Item(CondSet.grdJoken_UNIT_Column.Index, i).Value)
            TempCondition(c).CutNo = Val(CondSet.grdJoken.Item(CondSet.grdJoken_CUTTERNO_Column.Index, i).Value)
            TempCondition(c).PenNo = Val(CondSet.grdJoken.Item(CondSet.grdJoken_TOOLNO_Column.Index, i).Value)
            TempCondition(c).Press = CSng(Val(CondSet.grdJoken.Item(CondSet.grdJoken_CUTPRESS_Column.Index, i).Value))
            TempCondition(c).CutDown = CSng(Val(CondSet.grdJoken.Item(CondSet.grdJoken_CUTDOWN_Column.Index, i).Value))
            TempCondition(c).Speed = CSng(Val(CondSet.grdJoken.Item(CondSet.grdJoken_CUTSPEED_Column.Index, i).Value))
            TempCondition(c).Number = Val(CondSet.grdJoken.Item(CondSet.grdJoken_CUTCOUNT_Column.Index, i).Value)
            TempCondition(c).CutDir = Val(CondSet.grdJoken.Item(CondSet.grdJoken_CUTDIR_Column.Index, i).Value)
            TempCondition(c).Rpm = CSng(Val(CondSet.grdJoken.Item(CondSet.grdJoken_RPM_Column.Index, i).Value))
            TempCondition(c).ZSpeed = Val(CondSet.grdJoken.Item(CondSet.grdJoken_ZSPEED_Column.Index, i).Value)
            TempCondition(c).VUncut = CSng(Val(CondSet.grdJoken.Item(CondSet.grdJoken_VUNCUT_Column.Index, i).Value))
            TempCondition(c).VOffset = CSng(Val(CondSet.grdJoken.Item(CondSet.grdJoken_VOFFSET_Column.Index, i).Value))


            ' Each row read is published to the same slot of NowCondition as it was read into
            ' TempCondition.
            NowCondition(c) = TempCondition(c)

            '抜き型移動データ作成に対応(フライス工具の切断条件を含めて抜き型を作成したかのフラグを有効にする)
            If IsMillingToolName(GetStrResID(TempCondition(c).PenNo)) Then
                ' Any single milling-tool row in the condition sets both flags, but only while
                ' MakeCutPreviewOriginalCommand is False.
                If MakeCutPreviewOriginalCommand = False Then
                    MillingCutCondisionOutput = True
                    CutPreviewMillingData = True
                End If
            End If

            ' When the loop ends, c equals the number of rows read for the condition.
            c = c + 1
        Next i

        ' Feature activation is chosen from the first row's tool only. If no row matched, slot 0
        ' is whatever the clearing step or an earlier call left there.
        Set_CondSet_DetealSettingActive(DetealSettingActive, GetStrResID(TempCondition(0).PenNo))
        ' The structure is initialized first, so any field not read below keeps its initialized
        ' value.
        Initialize_NowCutCondition_grdCondSet()

        NowCutCondition_grdCondSet.WorkThickness = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mWorkTHICKNESS_Column.Index, stIndex).Value))
        If DetealSettingActive.CutAngleForCircle_Active = True Then
            NowCutCondition_grdCondSet.CircleOverCut = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_CircleOverCut_Column.Index, stIndex).Value))
        End If
        ' c is reused as a scratch value for flag cells. A flag becomes True only when the cell is
        ' exactly 1 and the matching feature is active; 0, 2 or text all give False.
        c = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_SITAFLAG_Column.Index, stIndex).Value))
        If c = 1 And DetealSettingActive.StartPenPressCorrect_Active = True Then
            NowCutCondition_grdCondSet.StartPressFlag = True
        Else
            NowCutCondition_grdCondSet.StartPressFlag = False
        End If
        ' The start pressure is copied whatever the flag turned out to be, so a disabled flag
        ' still carries a value.
        NowCutCondition_grdCondSet.StartPress = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_STARTPRESS_Column.Index, stIndex).Value))


        c = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_ArcCutSpeedFlag_Column.Index, stIndex).Value))
        If c = 1 And DetealSettingActive.ArcCutSpeed_Active = True Then
            NowCutCondition_grdCondSet.ArcCutSpeedFlag = True
        Else
            NowCutCondition_grdCondSet.ArcCutSpeedFlag = False
        End If
        ' CShort rounds to the nearest even integer, so a cell of 12.5 becomes 12 and 13.5 becomes
        ' 14.
        NowCutCondition_grdCondSet.ArcCutSpeed = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_ArcCutSpeed_Column.Index, stIndex).Value))

        c = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_MinDiameter_Column.Index, stIndex).Value))
        If c = 1 And DetealSettingActive.Mindiameter_Active = True Then
            NowCutCondition_grdCondSet.MinDiameterFlag = True
        Else
            NowCutCondition_grdCondSet.MinDiameterFlag = False
        End If
        NowCutCondition_grdCondSet.MinMumr = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_MINMUMR_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.MinArc = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_MINARC_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.MinUnit = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_MINUnit_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.MinTool = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_MINTOOL_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.MinCutterID = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_MINRCUTTERID_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.MinPress = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_MINPRESS_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.MinZPos = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_MINRZPOS_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.MinSpeed = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_MINRSPEED_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.MinZSpeed = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_MINRZSPEED_Column.Index, stIndex).Value))
        ' Same pattern as the other feature flags: cell value 1 and CircleThetaCorrect_Active must
        ' both hold.
        c = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_DEGSet_Column.Index, stIndex).Value))
        If c = 1 And DetealSettingActive.CircleThetaCorrect_Active = True Then
            NowCutCondition_grdCondSet.DegSetFlag = True
        Else
            NowCutCondition_grdCondSet.DegSetFlag = False
        End If
        ' All three units' seven angles are copied here. Only units 1 and 2 are later written to
        ' the Etmemory Deg and subDeg fields.
        NowCutCondition_grdCondSet.Unit1Deg1 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit1DEG1_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit1Deg2 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit1DEG2_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit1Deg3 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit1DEG3_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit1Deg4 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit1DEG4_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit1Deg5 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit1DEG5_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit1Deg6 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit1DEG6_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit1Deg7 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit1DEG7_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit2Deg1 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit2DEG1_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit2Deg2 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit2DEG2_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit2Deg3 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit2DEG3_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit2Deg4 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit2DEG4_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit2Deg5 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit2DEG5_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit2Deg6 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit2DEG6_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit2Deg7 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit2DEG7_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit3Deg1 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit3DEG1_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit3Deg2 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit3DEG2_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit3Deg3 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit3DEG3_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit3Deg4 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit3DEG4_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit3Deg5 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit3DEG5_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit3Deg6 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit3DEG6_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.Unit3Deg7 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit3DEG7_Column.Index, stIndex).Value))
        c = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_CircleCutCount_Column.Index, stIndex).Value))
        If c = 1 And DetealSettingActive.CircleCutCount_Active = True Then
            NowCutCondition_grdCondSet.CircleCutCountFlag = True
        Else
            NowCutCondition_grdCondSet.CircleCutCountFlag = False
        End If
        NowCutCondition_grdCondSet.CircleCutCountDiameter = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_CircleCutCountDiameter_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.CircleCutCountPlusCutTimes = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_CircleCutCountPlusCutTimes_Column.Index, stIndex).Value))
        c = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mUseOut_Column.Index, stIndex).Value))
        ' Unlike the flags above, this and the following m-flags depend only on the cell being 1,
        ' with no feature check.
        If c = 1 Then
            NowCutCondition_grdCondSet.mUseOutFlag = True
        Else
            NowCutCondition_grdCondSet.mUseOutFlag = False
        End If
        c = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mAdStEnd_Column.Index, stIndex).Value))
        If c = 1 Then
            NowCutCondition_grdCondSet.mAdStEndFlag = True
        Else
            NowCutCondition_grdCondSet.mAdStEndFlag = False
        End If
        c = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mDrill_Column.Index, stIndex).Value))
        If c = 1 Then
            NowCutCondition_grdCondSet.mDrillFlag = True
        Else
            NowCutCondition_grdCondSet.mDrillFlag = False
        End If
        c = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mJointSet_Column.Index, stIndex).Value))
        If c = 1 Then
            NowCutCondition_grdCondSet.mJointSetFlag = True
        Else
            NowCutCondition_grdCondSet.mJointSetFlag = False
        End If
        NowCutCondition_grdCondSet.mJointNum = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mJointNum_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.mJointL = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mJointL_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.mJointH = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mJointH_Column.Index, stIndex).Value))
        c = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mJointPause_Column.Index, stIndex).Value))
        If c = 1 Then
            NowCutCondition_grdCondSet.mJointPause = True
        Else
            NowCutCondition_grdCondSet.mJointPause = False
        End If
        c = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mFinishCut_Column.Index, stIndex).Value))
        If c = 1 Then
            NowCutCondition_grdCondSet.mFinishCutFlag = True
        Else
            NowCutCondition_grdCondSet.mFinishCutFlag = False
        End If
        NowCutCondition_grdCondSet.mFinishOffset = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mFinishOffset_Column.Index, stIndex).Value))
        c = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mHatching_Column.Index, stIndex).Value))
        If c = 1 Then
            NowCutCondition_grdCondSet.mHatchingSetFlag = True
        Else
            NowCutCondition_grdCondSet.mHatchingSetFlag = False
        End If
        NowCutCondition_grdCondSet.mHatchSpace = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mHatchSpace_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.mHatchType = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mHatchType_Column.Index, stIndex).Value))
        c = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mHatchRemain_Column.Index, stIndex).Value))
        If c = 1 Then
            ' Stored as -1 or 0, the numeric forms of True and False in VB. Etmemory receives the
            ' raw cell value further down instead.
            NowCutCondition_grdCondSet.mHatchRemain = -1
        Else
            NowCutCondition_grdCondSet.mHatchRemain = 0
        End If
        NowCutCondition_grdCondSet.vPos = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_vPos_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.vFoldW = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_vFoldW_Column.Index, stIndex).Value))
        c = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_vDir_Column.Index, stIndex).Value))
        If c = 1 Then
            NowCutCondition_grdCondSet.vDirFlag = True
        Else
            NowCutCondition_grdCondSet.vDirFlag = False
        End If
        NowCutCondition_grdCondSet.vZUncutSingle = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_vZUncutSingle_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.vZUncutDouble = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_vZUncutDouble_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.vFoldWSingle = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_vFoldWSingle_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.vTheta = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_vTheta_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.vCutFoldSingleWay = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_vCutFoldSingleWay_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.vCutFoldDoubleWay = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_vCutFoldDoubleWay_Column.Index, stIndex).Value))
        c = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_FluteFlag_Column.Index, stIndex).Value))
        ' FluteFlag needs both the cell value 1 and Flute_Active; the flute values below are
        ' copied either way.
        If c = 1 And DetealSettingActive.Flute_Active = True Then
            NowCutCondition_grdCondSet.FluteFlag = True
        Else
            NowCutCondition_grdCondSet.FluteFlag = False
        End If
        NowCutCondition_grdCondSet.FlutePress = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_FlutePressure_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.FluteZPos = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_FluteZpos_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.FluteDeg = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_FluteDeg_Column.Index, stIndex).Value))
        NowCutCondition_grdCondSet.FluteSpeed = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_FluteSpeed_Column.Index, stIndex).Value))


        ' These minimum-radius values are written whatever DontRewriteDB says. MinRSpeed keeps a
        ' fraction such as 12.5 here, while NowCutCondition's MinSpeed was rounded by CShort.
        Etmemory(Eizumenid).MinR = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_MINMUMR_Column.Index, stIndex).Value))
        Etmemory(Eizumenid).MinArc = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_MINARC_Column.Index, stIndex).Value))
        Etmemory(Eizumenid).MinRPress = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_MINPRESS_Column.Index, stIndex).Value))
        Etmemory(Eizumenid).MinRSpeed = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_MINRSPEED_Column.Index, stIndex).Value))
        Etmemory(Eizumenid).MinRCutterId = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_MINRCUTTERID_Column.Index, stIndex).Value))
        Etmemory(Eizumenid).MinRToolNo = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_MINTOOL_Column.Index, stIndex).Value))
        Etmemory(Eizumenid).PORCUT = 1
        If UNewfig(Eizumenid).DontRewriteDB = False Then
            ' The fields are zeroed before tempRtn turns True, so a read that fails below is
            ' resumed past and leaves its field at 0.
            Etmemory(Eizumenid).Deg1 = 0
            Etmemory(Eizumenid).Deg2 = 0
            Etmemory(Eizumenid).Deg3 = 0
            Etmemory(Eizumenid).Deg4 = 0
            Etmemory(Eizumenid).Deg5 = 0
            Etmemory(Eizumenid).Deg6 = 0
            Etmemory(Eizumenid).Deg7 = 0
            Etmemory(Eizumenid).subDeg1 = 0
            Etmemory(Eizumenid).subDeg2 = 0
            Etmemory(Eizumenid).subDeg3 = 0
            Etmemory(Eizumenid).subDeg4 = 0
            Etmemory(Eizumenid).subDeg5 = 0
            Etmemory(Eizumenid).subDeg6 = 0
            Etmemory(Eizumenid).subDeg7 = 0  '角度ｾｯﾄｺｰﾅｰ拡張
            Etmemory(Eizumenid).EndPosID = 0
            Etmemory(Eizumenid).EndOffsetX = 0
            Etmemory(Eizumenid).EndOffsetY = 0
            Etmemory(Eizumenid).StartPress = 0  '2015.10.22 初期化
            Etmemory(Eizumenid).Work = False  '2015.11.08 初期化
            Etmemory(Eizumenid).BreakCheck = False  '2016.01.28 初期化

            ' From here to the end of the function, any runtime error resumes at the next
            ' statement. This covers the SITAFLAG and configuration lines as well.
            tempRtn = True
            Etmemory(Eizumenid).Deg1 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit1DEG1_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).Deg2 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit1DEG2_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).Deg3 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit1DEG3_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).Deg4 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit1DEG4_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).Deg5 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit1DEG5_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).Deg6 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit1DEG6_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).Deg7 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit1DEG7_Column.Index, stIndex).Value))
            ' subDeg1 to subDeg7 come from the unit 2 angle columns.
            Etmemory(Eizumenid).subDeg1 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit2DEG1_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).subDeg2 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit2DEG2_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).subDeg3 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit2DEG3_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).subDeg4 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit2DEG4_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).subDeg5 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit2DEG5_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).subDeg6 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit2DEG6_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).subDeg7 = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_Unit2DEG7_Column.Index, stIndex).Value))  '角度ｾｯﾄｺｰﾅｰ拡張
            Etmemory(Eizumenid).EndPosID = 5
            Etmemory(Eizumenid).EndOffsetX = 0
            Etmemory(Eizumenid).EndOffsetY = 0
            ' StartPress can still be forced to 0 further down when the configuration disables
            ' starting pressure.
            Etmemory(Eizumenid).StartPress = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_STARTPRESS_Column.Index, stIndex).Value))

            ' MinimumDiameter and PlusCutTimes are not zeroed above, so a failed read keeps the
            ' value from an earlier call.
            Etmemory(Eizumenid).MinimumDiameter = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_CircleCutCountDiameter_Column.Index, stIndex).Value))
            ' CByte raises an overflow for a value that rounds outside 0 to 255. With tempRtn True
            ' the assignment is skipped and the previous value remains.
            Etmemory(Eizumenid).PlusCutTimes = CByte(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_CircleCutCountPlusCutTimes_Column.Index, stIndex).Value))

            Etmemory(Eizumenid).mUseOut = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mUseOut_Column.Index, stIndex).Value))
            '抜き型移動データ作成に対応(フライス工具出力時、バイト抜きフラグが、出力を行わないの時)
            If MillingCutCondisionOutput Then
                ' A milling output whose mUseOut cell is 0 clears CutPreviewMillingUseOut. This
                ' function never sets it to True.
                If Etmemory(Eizumenid).mUseOut = 0 Then
                    CutPreviewMillingUseOut = False
                End If
            End If
            '抜き型移動データ作成に対応
            Etmemory(Eizumenid).mAdStEnd = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mAdStEnd_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).mDrill = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mDrill_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).mJointSet = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mJointSet_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).mJointNum = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mJointNum_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).mJointL = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mJointL_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).mJointH = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mJointH_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).mJointPause = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mJointPause_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).mWorkThickness = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mWorkTHICKNESS_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).mFinishCut = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mFinishCut_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).mFinishOffset = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mFinishOffset_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).mHatching = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mHatching_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).mHatchSpace = CSng(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mHatchSpace_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).mHatchType = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mHatchType_Column.Index, stIndex).Value))
            Etmemory(Eizumenid).mHatchRemain = CShort(Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_mHatchRemain_Column.Index, stIndex).Value))
        End If
        '開始ピン圧センシングＯＮ／ＯＦＦ
        If Val(CondSet.grdCondSet.Item(CondSet.grdCondSet_SITAFLAG_Column.Index, stIndex).Value) = 0 Then
            ' EfStartPress is True for any nonzero SITAFLAG, which is broader than StartPressFlag
            ' above (exactly 1 with the feature active). It is evaluated even when DontRewriteDB
            ' is True.
            EfStartPress = False

        Else
            EfStartPress = True
        End If
        ' The configuration switch takes precedence over the grid: it clears both the sensing flag
        ' and any StartPress read earlier.
        If CFGFileData.Config.StartingPressure = False Then   'Startピン圧ｾﾝｼﾝｸﾞ事方針
            EfStartPress = False
            Etmemory(Eizumenid).StartPress = 0
        End If

        ' Work and BreakCheck are cleared on every path that reaches here, regardless of
        ' DontRewriteDB.
        Etmemory(Eizumenid).Work = False
        Etmemory(Eizumenid).BreakCheck = False
        setCutConditionByConditionID = True

        ' Leaves before the label so that normal completion does not run the error handler.
        Exit Function
errExit:
        ' Once the per-figure rewrite has begun, errors are skipped over rather than failing the
        ' whole load.
        If tempRtn Then
            Resume Next
        End If
        ' Reached only for errors raised while tempRtn is False. It reports the str1098 resource
        ' text and returns False, leaving whatever state was already written.
        setCutConditionByConditionID = False
        Dim msg As String
        msg = My.Resources.str1098
        MsgBox(msg)
        Exit Function

    End Function

End Module

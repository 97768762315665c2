' Loads one cut condition, chosen by lCondNo, from the hidden grdCondSet and grdJoken grids into
' the CondSet form's editing controls. It also checks whether a tool is allowed on a unit, and
' manages the combo-box handlers for in-grid editing. CutConditionSet copies each matching
' grdJoken row into Conditions_DataGrid and keeps a parallel list of source row indexes. It then
' copies the set-level values into the checkboxes, option buttons and text boxes.
' EditingControlShowing attaches a SelectedIndexChanged handler to the Unit, Blade or UpDownCut
' combo editor, and CellEndEdit removes it when the edit ends.
Partial Class CondSet
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    ''' <summary>
    ''' Rebuilds the display for the active condition number lCondNo. The per-step rows come from
    ''' grdJoken and the shared parameters come from the matching grdCondSet row. When there is no
    ''' set row, the defaults routine fills the controls instead.
    ''' </summary>
    Private Sub CutConditionSet()
        Dim conditionSetIndex As Short
        Dim jokenIndex As Short
        Dim s As String
        Dim toolName As String
        Dim bladeName As String
        Dim miscBuff As Short
        Dim workThickness As Single
        Dim viewZpos As Single

        ' A result of -1 means grdCondSet has no row for lCondNo, and that value selects the
        ' default branch below. Any other value is the row that every set-level read in this
        ' method uses.
        conditionSetIndex = FindCondSetID(lCondNo) 'cutNo:1~127(condID:0~126)
        ' jokenIndex is the first grdJoken row for this condition. The loop assumes the
        ' condition's rows sit next to each other starting there.
        jokenIndex = FindJoken(lCondNo) 'cutNo:1~127(condID:0~126)

        ' The index list and the grid rows are cleared together so that list position x always
        ' matches grid row x. Later edits map a displayed row back to its grdJoken row through
        ' that list.
        Conditions_DataGrid_grdJokenIndexList.Clear()
        Conditions_DataGrid.Rows.Clear()

        '---ActiveのCutNoが無いとき---
        If conditionSetIndex = -1 Then
            ' When a condition number is set but has no set row, defaults are loaded with True.
            ' When lCondNo itself is -1, they are loaded with False.
            If lCondNo <> -1 Then
                CutConditionDefaultSet(True)
            Else
                CutConditionDefaultSet(False)
            End If
        Else
            '---ActiveのCutNoがあるとき---
            workThickness = grdCondSet.Item(grdCondSet_mWorkTHICKNESS_Column.Index, conditionSetIndex).Value

            ' x is the grid row counter, and index is the source row. Example: jokenIndex = 5 with
            ' three rows for this condition gives index 5, 6, 7 and x 0, 1, 2, and the index list
            ' holds 5, 6, 7.
            Dim x As Short : x = 0 'Conditions_DataGridのカウンタ
            For index As Short = jokenIndex To grdJoken.Rows.Count - 1
                ' Stops at the first row whose condition number differs. Rows for the same number
                ' that appear after a gap are not shown.
                If grdJoken.Item(grdJoken_CONDNO_Column.Index, index).Value <> lCondNo Then Exit For
                Conditions_DataGrid_grdJokenIndexList.Add(index)
                ' The row has to exist before Item(column, x) can be written, so Rows.Add comes
                ' before every cell assignment for this x.
                Conditions_DataGrid.Rows.Add()

                'Conditions_DataGridへの書き込み
                Conditions_DataGrid.Item(OutputNum_Column.Index, x).Value = x + 1 'Number
                ' In unit mode, each row shows a unit name, and a tool name only if that tool is
                ' allowed on that unit.
                If CFGFileData.Tool.UnitSelect Then
                    '---ユニット設定時---
                    If x = 0 Then
                        'ベース工具を変更した場合グリッドを更新
                        miscBuff = grdJoken.Item(grdJoken_UNIT_Column.Index, index).Value
                        ' Only the first step, where x = 0, drives the base station combo. It
                        ' converts the stored unit ID to its display name.
                        s = getUnitNameFromID(miscBuff)
                        BaseStation_Combo.Text = s

                        ' Rebuilds the base tool combo's items for the first step's unit. The
                        ' combo is enabled only when that produces at least one item, since a
                        ' nonzero Items.Count is treated as True.
                        setBaseTool_Combo(grdJoken.Item(grdJoken_UNIT_Column.Index, index).Value)
                        If BaseTool_Combo.Items.Count Then
                            setComboEnabled(BaseTool_Combo, True)
                        Else
                            setComboEnabled(BaseTool_Combo, False)
                        End If
                    End If
                    miscBuff = grdJoken.Item(grdJoken_UNIT_Column.Index, index).Value
                    s = getUnitNameFromID(miscBuff)
                    Conditions_DataGrid.Item(Unit_Column.Index, x).Value = s
                    miscBuff = grdJoken.Item(grdJoken_TOOLNO_Column.Index, index).Value
                    toolName = getToolNameFromID(miscBuff)
                    ' The tool is shown only when IsToolNameSelectUnit confirms it is selectable
                    ' on this row's unit. Otherwise both the cell and, for the first step, the
                    ' base tool combo are left blank.
                    If IsToolNameSelectUnit(s, toolName) Then
                        Conditions_DataGrid.Item(Tool_Column.Index, x).Value = toolName
                        If x = 0 Then BaseTool_Combo.Text = toolName
                    Else
                        Conditions_DataGrid.Item(Tool_Column.Index, x).Value = ""
                        If x = 0 Then BaseTool_Combo.Text = ""
                    End If
                Else
                    '---ユニット未設定時---
                    miscBuff = grdJoken.Item(grdJoken_TOOLNO_Column.Index, index).Value
                    ' Without units, the tool name is written directly from the stored tool ID,
                    ' with no check against a unit.
                    s = getToolNameFromID(miscBuff)
                    Conditions_DataGrid.Item(Tool_Column.Index, x).Value = s
                    If x = 0 Then
                        miscBuff = grdJoken.Item(grdJoken_TOOLNO_Column.Index, index).Value
                        s = getToolNameFromID(miscBuff)
                        ' Without units, the base tool combo is filled with unit ID 0. Its text
                        ' then becomes the first step's tool name.
                        setBaseTool_Combo((0))
                        BaseTool_Combo.Text = s
                        If BaseTool_Combo.Items.Count Then
                            setComboEnabled(BaseTool_Combo, True)
                        Else
                            setComboEnabled(BaseTool_Combo, False)
                        End If
                    End If
                End If

                ' The blade is stored as an ID in grdJoken and is shown by name.
                bladeName = getBladeNameFromID(grdJoken.Item(grdJoken_CUTTERNO_Column.Index, index).Value)
                Conditions_DataGrid.Item(Blade_Column.Index, x).Value = bladeName 'Blade
                Conditions_DataGrid.Item(Press_Column.Index, x).Value = grdJoken.Item(grdJoken_CUTPRESS_Column.Index, index).Value 'Press
                ' The stored Z position is turned into the display form using the work thickness
                ' read from the set row at the top. The value written next is whatever this call
                ' leaves in viewZpos.
                GetZPosViewParamFromZPosSaveParam(viewZpos, grdJoken.Item(grdJoken_CUTDOWN_Column.Index, index).Value, workThickness)
                Conditions_DataGrid.Item(ZPos_Column.Index, x).Value = viewZpos 'ZPos
                ' Speed is stored in mm units and is shown after conversion to plotter units. The
                ' set-level speeds below use the same conversion.
                Conditions_DataGrid.Item(Speed_Column.Index, x).Value = ChangeSpeedUnit_mmToPlotterUnit(grdJoken.Item(grdJoken_CUTSPEED_Column.Index, index).Value) 'Speed
                Conditions_DataGrid.Item(CuttingCount_Column.Index, x).Value = grdJoken.Item(grdJoken_CUTCOUNT_Column.Index, index).Value 'Cutting_Count

                ' The stored cut-direction code is shown as its name from GetCutDirName.
                Conditions_DataGrid.Item(UpDownCut_Column.Index, x).Value = GetCutDirName(grdJoken.Item(grdJoken_CUTDIR_Column.Index, index).Value) 'UpDownCut

                Conditions_DataGrid.Item(Rpm_Column.Index, x).Value = grdJoken.Item(grdJoken_RPM_Column.Index, index).Value 'Rpm
                Conditions_DataGrid.Item(ZSpeed_Column.Index, x).Value = grdJoken.Item(grdJoken_ZSPEED_Column.Index, index).Value 'ZSpeed
                Conditions_DataGrid.Item(VUncut_Column.Index, x).Value = grdJoken.Item(grdJoken_VUNCUT_Column.Index, index).Value 'VUncut
                Conditions_DataGrid.Item(VOffset_Column.Index, x).Value = grdJoken.Item(grdJoken_VOFFSET_Column.Index, index).Value 'VOffset

                ' These per-row resets run only after every cell of row x has been written. The
                ' tool combo list is refreshed only in unit mode, while the tool-dependent
                ' parameter reset runs for every row.
                If CFGFileData.Tool.UnitSelect Then Conditions_DataGrid_ToolComboBox_ReSet(x)
                conditionParamReset_ToolChanged(x)
                x = x + 1
            Next

            '追加カットパラメータ
            WorkThickness_Text.Text = grdCondSet.Item(grdCondSet_mWorkTHICKNESS_Column.Index, conditionSetIndex).Value
            'CircleOverCut
            If grdCondSet.Item(grdCondSet_CircleOverCut_Column.Index, conditionSetIndex).Value = 390 Then
                ' A stored value of exactly 390 selects the 390-degree option. Any other value,
                ' including 0, selects 360.
                CutAngleForCircle_360_Option.Checked = False
                CutAngleForCircle_390_Option.Checked = True
            Else
                CutAngleForCircle_360_Option.Checked = True
                CutAngleForCircle_390_Option.Checked = False
            End If

            'SITA補正(StartPenPressCorrect)
            If grdCondSet.Item(grdCondSet_SITAFLAG_Column.Index, conditionSetIndex).Value = 0 Then
                ' A stored flag of 0 clears the checkbox, and any nonzero value sets it. Most of
                ' the flags below follow the same rule.
                StartPenPressCorrect_Check.Checked = False
            Else
                StartPenPressCorrect_Check.Checked = True
            End If
            ' The enabled state of the start-pressure inputs follows the checkbox as just loaded,
            ' so it must come after the flag is set.
            StartPenPressCorrect_ParamEnabledSet(StartPenPressCorrect_Check.Checked)
            StartPenPressCorrect_Text.Text = grdCondSet.Item(grdCondSet_STARTPRESS_Column.Index, conditionSetIndex).Value

            ' Arc-cut speed values are loaded only when the configuration enables arc cutting.
            ' When it is off, these two controls keep whatever they held before.
            If CFGFileData.Config.ArcCutEnable Then
                'ArcCutSpeedFlag
                If grdCondSet.Item(grdCondSet_ArcCutSpeedFlag_Column.Index, conditionSetIndex).Value = 0 Then
                    ArcCutSpeed_Check.Checked = False
                Else
                    ArcCutSpeed_Check.Checked = True
                End If
                ArcCutSpeed_Text.Text = ChangeSpeedUnit_mmToPlotterUnit(grdCondSet.Item(grdCondSet_ArcCutSpeed_Column.Index, conditionSetIndex).Value)
            End If

            'MinDiameter
            If grdCondSet.Item(grdCondSet_MinDiameter_Column.Index, conditionSetIndex).Value = 0 Then
                MinDiameter_Check.Checked = False
            Else
                MinDiameter_Check.Checked = True
            End If
            ' The checkbox state comes from the MinDiameter column, but the diameter value comes
            ' from the MINMUMR column.
            MinDiameter_Text.Text = grdCondSet.Item(grdCondSet_MINMUMR_Column.Index, conditionSetIndex).Value
            'MinArc
            MinArcRadius_Text.Text = grdCondSet.Item(grdCondSet_MINARC_Column.Index, conditionSetIndex).Value
            '最小径Radius(Unit/Tool/Blade/Press/ZPos/Speed/Zspeed)
            '1Unit選択
            MinDiameterToolUnit_ComboBox.Text = getUnitNameFromID(grdCondSet.Item(grdCondSet_MINUnit_Column.Index, conditionSetIndex).Value)
            ' Runs after the unit text is set and before the tool text is assigned. The tool name
            ' is therefore applied to the list as rebuilt for this unit.
            SetMinDiameterTool_ComboBox()
            MinDiameterTool_ComboBox.Text = getToolNameFromID(grdCondSet.Item(grdCondSet_MINTOOL_Column.Index, conditionSetIndex).Value)
            '刃物ID、押圧はMinDiameterBlade_Index、MinDiameterPress_Textグリッドに記録されているが
            '保存しなおす必要があるためこの時点では使用していない(Toolの設定によっては無効データとなる場合がある)
            MinDiameterBlade_Combo.SelectedIndex = getgrdPENIndexFromBladeID(grdCondSet.Item(grdCondSet_MINRCUTTERID_Column.Index, conditionSetIndex).Value)
            ' If the stored blade ID has no matching entry, which returns -1, the first blade is
            ' selected instead of leaving the combo empty.
            If MinDiameterBlade_Combo.SelectedIndex = -1 Then : MinDiameterBlade_Combo.SelectedIndex = 0 : End If
            MinDiameterPress_Text.Text = grdCondSet.Item(grdCondSet_MINPRESS_Column.Index, conditionSetIndex).Value

            ' The press label depends on the minimum-diameter tool's PressTypeG. When the tool
            ' name is not found (-1), the base tool parameters decide. PressTypeG = True shows the
            ' gf label and its unit label, and anything else hides the unit.
            Dim toolDataIndex As Short = getToolDataIndexFromName(MinDiameterTool_ComboBox.Text)
            If toolDataIndex <> -1 Then
                If CFGFileData.Tool.ToolData(toolDataIndex).PressTypeG = True Then
                    MinDiameterPress_Label.Text = My.Resources.str0323 '"押圧gf"
                    MinDiameterPressUnit_Label.Visible = True
                Else
                    MinDiameterPress_Label.Text = My.Resources.str0336 '"押圧"
                    MinDiameterPressUnit_Label.Visible = False
                End If
            Else
                If CFGFileData.Tool.BaseToolParam.PressTypeG = True Then
                    MinDiameterPress_Label.Text = My.Resources.str0323 '"押圧gf"
                    MinDiameterPressUnit_Label.Visible = True
                Else
                    MinDiameterPress_Label.Text = My.Resources.str0336 '"押圧"
                    MinDiameterPressUnit_Label.Visible = False
                End If
            End If

            ' Reuses the same work thickness as the step rows, so every Z position on the form is
            ' converted against one reference.
            GetZPosViewParamFromZPosSaveParam(viewZpos, grdCondSet.Item(grdCondSet_MINRZPOS_Column.Index, conditionSetIndex).Value, workThickness)
            MinDiameterZPos_Text.Text = viewZpos
            MinDiameterSpeed_Text.Text = ChangeSpeedUnit_mmToPlotterUnit(grdCondSet.Item(grdCondSet_MINRSPEED_Column.Index, conditionSetIndex).Value)
            MinDiameterZSpeed_Text.Text = grdCondSet.Item(grdCondSet_MINRZSPEED_Column.Index, conditionSetIndex).Value
            ' Enables or disables the minimum-diameter inputs only after all of their values are
            ' loaded. It follows the checkbox state from the MinDiameter flag.
            MinDiameter_ParamEnabledSet(MinDiameter_Check.Checked)
            'Degree set
            If grdCondSet.Item(grdCondSet_DEGSet_Column.Index, conditionSetIndex).Value = 0 Then
                CircleThetaCorrect_Check.Checked = False
            Else
                CircleThetaCorrect_Check.Checked = True
            End If
            ' The angle inputs are enabled from the degree flag before their values are filled.
            CircleThetaCorrect_ParamEnabledSet(CircleThetaCorrect_Check.Checked)
            'Unit1
            CircleThetaCorrectSitaHead1Text1.Text = grdCondSet.Item(grdCondSet_Unit1DEG1_Column.Index, conditionSetIndex).Value
            ' There are seven angle values for each of three heads, each read from its own UnitN
            ' DEGn column of the set row.
            CircleThetaCorrectSitaHead1Text2.Text = grdCondSet.Item(grdCondSet_Unit1DEG2_Column.Index, conditionSetIndex).Value
            CircleThetaCorrectSitaHead1Text3.Text = grdCondSet.Item(grdCondSet_Unit1DEG3_Column.Index, conditionSetIndex).Value
            CircleThetaCorrectSitaHead1Text4.Text = grdCondSet.Item(grdCondSet_Unit1DEG4_Column.Index, conditionSetIndex).Value
            CircleThetaCorrectSitaHead1Text5.Text = grdCondSet.Item(grdCondSet_Unit1DEG5_Column.Index, conditionSetIndex).Value
            CircleThetaCorrectSitaHead1Text6.Text = grdCondSet.Item(grdCondSet_Unit1DEG6_Column.Index, conditionSetIndex).Value
            CircleThetaCorrectSitaHead1Text7.Text = grdCondSet.Item(grdCondSet_Unit1DEG7_Column.Index, conditionSetIndex).Value
            CircleThetaCorrectSitaHead2Text1.Text = grdCondSet.Item(grdCondSet_Unit2DEG1_Column.Index, conditionSetIndex).Value
            CircleThetaCorrectSitaHead2Text2.Text = grdCondSet.Item(grdCondSet_Unit2DEG2_Column.Index, conditionSetIndex).Value
            CircleThetaCorrectSitaHead2Text3.Text = grdCondSet.Item(grdCondSet_Unit2DEG3_Column.Index, conditionSetIndex).Value
            CircleThetaCorrectSitaHead2Text4.Text = grdCondSet.Item(grdCondSet_Unit2DEG4_Column.Index, conditionSetIndex).Value
            CircleThetaCorrectSitaHead2Text5.Text = grdCondSet.Item(grdCondSet_Unit2DEG5_Column.Index, conditionSetIndex).Value
            CircleThetaCorrectSitaHead2Text6.Text = grdCondSet.Item(grdCondSet_Unit2DEG6_Column.Index, conditionSetIndex).Value
            CircleThetaCorrectSitaHead2Text7.Text = grdCondSet.Item(grdCondSet_Unit2DEG7_Column.Index, conditionSetIndex).Value
            CircleThetaCorrectSitaHead3Text1.Text = grdCondSet.Item(grdCondSet_Unit3DEG1_Column.Index, conditionSetIndex).Value
            CircleThetaCorrectSitaHead3Text2.Text = grdCondSet.Item(grdCondSet_Unit3DEG2_Column.Index, conditionSetIndex).Value
            CircleThetaCorrectSitaHead3Text3.Text = grdCondSet.Item(grdCondSet_Unit3DEG3_Column.Index, conditionSetIndex).Value
            CircleThetaCorrectSitaHead3Text4.Text = grdCondSet.Item(grdCondSet_Unit3DEG4_Column.Index, conditionSetIndex).Value
            CircleThetaCorrectSitaHead3Text5.Text = grdCondSet.Item(grdCondSet_Unit3DEG5_Column.Index, conditionSetIndex).Value
            CircleThetaCorrectSitaHead3Text6.Text = grdCondSet.Item(grdCondSet_Unit3DEG6_Column.Index, conditionSetIndex).Value
            CircleThetaCorrectSitaHead3Text7.Text = grdCondSet.Item(grdCondSet_Unit3DEG7_Column.Index, conditionSetIndex).Value
            'CircleCutCount
            If grdCondSet.Item(grdCondSet_CircleCutCount_Column.Index, conditionSetIndex).Value = 0 Then
                ' A CircleCutCount of 0 clears the checkbox, and any other value sets it. The
                ' diameter and extra-count fields load regardless of the flag.
                CircleCutCount_Check.Checked = False
            Else
                CircleCutCount_Check.Checked = True
            End If
            CircleCutCount_ParamEnabledSet(CircleCutCount_Check.Checked)
            CircleCutCountDiameter_Text.Text = grdCondSet.Item(grdCondSet_CircleCutCountDiameter_Column.Index, conditionSetIndex).Value
            CircleCutCountPlusCutTimes_Text.Text = grdCondSet.Item(grdCondSet_CircleCutCountPlusCutTimes_Column.Index, conditionSetIndex).Value

            'Flute
            If grdCondSet.Item(grdCondSet_FluteFlag_Column.Index, conditionSetIndex).Value = 1 Then
                ' Unlike the other flags, only a stored 1 checks Flute. Any other value, including
                ' 2, leaves it unchecked.
                Flute_Check.Checked = True
            Else
                Flute_Check.Checked = False
            End If
            FlutePress_Text.Text = grdCondSet.Item(grdCondSet_FlutePressure_Column.Index, conditionSetIndex).Value
            GetZPosViewParamFromZPosSaveParam(viewZpos, grdCondSet.Item(grdCondSet_FluteZpos_Column.Index, conditionSetIndex).Value, workThickness)
            FluteZPos_Text.Text = viewZpos
            FluteSpeed_Text.Text = ChangeSpeedUnit_mmToPlotterUnit(grdCondSet.Item(grdCondSet_FluteSpeed_Column.Index, conditionSetIndex).Value)

            FluteDeg_Text.Text = grdCondSet.Item(grdCondSet_FluteDeg_Column.Index, conditionSetIndex).Value
            ' This call receives the CheckState, not the Boolean Checked used by the other enable
            ' routines.
            Flute_ParamEnabledSet(Flute_Check.CheckState)

            '今回用 細かい設定のタブ(dataGridに代入前に実施しないとエラーになる)
            Set_CondSet_DetealSettingActive(CondSet_DetealSettingActive, BaseTool_Combo.Text)
            ' Runs after the active-detail state is set from BaseTool_Combo.Text. That text was
            ' set while loading the first step row.
            SetDetealSettingTabEnable()

            ' Arc-cut speed and minimum diameter exclude each other. A stored arc flag of 1 clears
            ' and disables MinDiameter. Otherwise a MinDiameter of 1 clears and disables arc-cut
            ' speed. When both are 0, neither control's Enabled is changed here.
            If CFGFileData.Config.ArcCutEnable = True Then
                'ArcCutSpeed
                If grdCondSet.Item(grdCondSet_ArcCutSpeedFlag_Column.Index, conditionSetIndex).Value = 1 Then
                    ' This clears MinDiameter after MinDiameter_ParamEnabledSet has already run
                    ' with the earlier checkbox state, and that routine is not called again here.
                    MinDiameter_Check.Checked = False
                    MinDiameter_Check.Enabled = False
                ElseIf grdCondSet.Item(grdCondSet_MinDiameter_Column.Index, conditionSetIndex).Value = 1 Then
                    ArcCutSpeed_Check.Checked = False
                    ArcCutSpeed_Check.Enabled = False
                End If
            End If

            'Milling
            'UseOut
            If grdCondSet.Item(grdCondSet_mUseOut_Column.Index, conditionSetIndex).Value = 0 Then
                MillingUseOut_Check.Checked = False
            Else
                MillingUseOut_Check.Checked = True
            End If
            'mAdStEnd
            If grdCondSet.Item(grdCondSet_mAdStEnd_Column.Index, conditionSetIndex).Value = 0 Then
                MillingAdStEnd_Check.Checked = False
            Else
                MillingAdStEnd_Check.Checked = True
            End If
            'mJointSet
            If grdCondSet.Item(grdCondSet_mJointSet_Column.Index, conditionSetIndex).Value = 0 Then
                MillingJointSet_Check.Checked = False
            Else
                MillingJointSet_Check.Checked = True
            End If
            MillingJointSet_ParamEnabledSet(MillingJointSet_Check.Checked)
            MillingJointNum_Text.Text = grdCondSet.Item(grdCondSet_mJointNum_Column.Index, conditionSetIndex).Value
            MillingJointLong_Text.Text = grdCondSet.Item(grdCondSet_mJointL_Column.Index, conditionSetIndex).Value
            MillingJointHeight_Text.Text = grdCondSet.Item(grdCondSet_mJointH_Column.Index, conditionSetIndex).Value
            'mJointPause
            If grdCondSet.Item(grdCondSet_mJointPause_Column.Index, conditionSetIndex).Value = 0 Then
                MillingJointPause_Check.Checked = False
            Else
                MillingJointPause_Check.Checked = True
            End If
            'mFinishCut
            If grdCondSet.Item(grdCondSet_mFinishCut_Column.Index, conditionSetIndex).Value = 0 Then
                MillingFinishCut_Check.Checked = False
            Else
                MillingFinishCut_Check.Checked = True
            End If
            MillingFinishCut_ParamEnabledSet(MillingFinishCut_Check.Checked)
            MillingFinishOffset_Text.Text = grdCondSet.Item(grdCondSet_mFinishOffset_Column.Index, conditionSetIndex).Value
            'mDrill
            If grdCondSet.Item(grdCondSet_mDrill_Column.Index, conditionSetIndex).Value = 0 Then
                MillingDrill_Check.Checked = False
            Else
                MillingDrill_Check.Checked = True
            End If
            If grdCondSet.Item(grdCondSet_mHatching_Column.Index, conditionSetIndex).Value = 0 Then
                MillingHatching_Check.Checked = False
            Else
                MillingHatching_Check.Checked = True
            End If
            ' Drill takes precedence. When it is checked, only the drill enable routine runs. When
            ' only hatching is checked, hatching inputs are enabled. When neither is checked,
            ' hatching inputs are disabled.
            If MillingDrill_Check.Checked = True Then
                MillingDrill_ParamEnabledSet(MillingDrill_Check.Checked)
            ElseIf MillingHatching_Check.Checked = True Then
                MillingHatching_ParamEnabledSet(MillingHatching_Check.Checked)
            Else
                MillingHatching_ParamEnabledSet(False)
            End If
            'mHatchSpace
            MillingHatchSpace_Text.Text = grdCondSet.Item(grdCondSet_mHatchSpace_Column.Index, conditionSetIndex).Value
            'mHatchType
            SetMillingHatchType_ComboBox()
            ' The combo is filled first so the stored type can be used as a position. ComboBox
            ' raises an exception for a SelectedIndex outside its item range.
            MillingHatchType_ComboBox.SelectedIndex = grdCondSet.Item(grdCondSet_mHatchType_Column.Index, conditionSetIndex).Value
            ' Type 0 shows the hatching picture and disables the remain option. Any other type
            ' shows the contour picture and enables remain.
            If MillingHatchType_ComboBox.SelectedIndex = 0 Then
                MillingHatchRemain_Check.Enabled = False
                MillingHatching_PictureBox.Visible = True
                MillingContour_PictureBox.Visible = False

            Else
                MillingHatchRemain_Check.Enabled = True
                MillingHatching_PictureBox.Visible = False
                MillingContour_PictureBox.Visible = True
            End If
            'mHatchRemain
            If grdCondSet.Item(grdCondSet_mHatchRemain_Column.Index, conditionSetIndex).Value = 0 Then
                MillingHatchRemain_Check.Checked = False
            Else
                MillingHatchRemain_Check.Checked = True
            End If

            'ミシン目カットフォルダ
            'vPos
            If grdCondSet.Item(grdCondSet_vPos_Column.Index, conditionSetIndex).Value = 1 Then
                ' A stored vPos of 1 selects the right-side option, and any other value selects
                ' the left side.
                VCutPosR_Option.Checked = True
                VCutPosL_Option.Checked = False
            Else
                VCutPosR_Option.Checked = False
                VCutPosL_Option.Checked = True
            End If
            'VCutFolW
            VCutFoldW_Text.Text = grdCondSet.Item(grdCondSet_vFoldW_Column.Index, conditionSetIndex).Value
            '折り方向３回折り
            If grdCondSet.Item(grdCondSet_vDir_Column.Index, conditionSetIndex).Value = 0 Then
                VCutTripleCheck.Checked = False
            Else
                VCutTripleCheck.Checked = True
            End If
            'VCutFolW3WaySingle
            VCutZUncutSingle_Text.Text = grdCondSet.Item(grdCondSet_vZUncutSingle_Column.Index, conditionSetIndex).Value
            VCutZUncutDouble_Text.Text = grdCondSet.Item(grdCondSet_vZUncutDouble_Column.Index, conditionSetIndex).Value
            'VCutFolWSingle
            VCutFoldWSingle_Text.Text = grdCondSet.Item(grdCondSet_vFoldWSingle_Column.Index, conditionSetIndex).Value
            VCutTheta_Text.Text = grdCondSet.Item(grdCondSet_vTheta_Column.Index, conditionSetIndex).Value

            'シングル折り幅自動手動
            'VCutFolSingleWay
            If grdCondSet.Item(grdCondSet_vCutFoldSingleWay_Column.Index, conditionSetIndex).Value = 1 Then
                ' A stored single-fold mode of 1 means manual, which enables the width text and
                ' its unit label. Any other value means automatic, which disables them.
                VCutFoldSingle_Auto_Radio.Checked = False
                VCutFoldSingle_Manual_Radio.Checked = True
                VCutFoldWSingle_Text.Enabled = True
                VCutFoldWSingleUnit_Label.Enabled = True

            Else
                VCutFoldSingle_Auto_Radio.Checked = True
                VCutFoldSingle_Manual_Radio.Checked = False
                VCutFoldWSingle_Text.Enabled = False
                VCutFoldWSingleUnit_Label.Enabled = False
            End If
            'ダブル折り幅自動手動
            'VCutFolDobleWay
            If grdCondSet.Item(grdCondSet_vCutFoldDoubleWay_Column.Index, conditionSetIndex).Value = 1 Then
                ' The double-fold mode follows the same rule, 1 for manual with the width editable
                ' and anything else for automatic with it disabled.
                VCutFoldDouble_Auto_Radio.Checked = False
                VCutFoldDouble_Manual_Radio.Checked = True
                VCutFoldW_Text.Enabled = True
                VCutFoldWUnit_Label.Enabled = True
            Else
                VCutFoldDouble_Auto_Radio.Checked = True
                VCutFoldDouble_Manual_Radio.Checked = False
                VCutFoldW_Text.Enabled = False
                VCutFoldWUnit_Label.Enabled = False
            End If

            ' Delete is offered only when at least one step row was loaded. A condition with no
            ' grdJoken rows leaves the button disabled.
            If Conditions_DataGrid.Rows.Count = 0 Then
                Cond_Del_Button.Enabled = False
            Else
                Cond_Del_Button.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when both names resolve and the unit's SelectTool entry for that tool
    ''' index is set. The unit ID from getUnitIDFromName is reduced by 1 to form a zero-based
    ''' UnitData index. For example, ID 1 gives index 0, and an ID of 0 gives -1, which returns
    ''' False. A tool name that is not found (-1) also returns False.
    ''' </summary>
    Public Function IsToolNameSelectUnit(ByVal unitName As String, ByVal toolName As String) As Boolean
        Dim unit As Short
        Dim tool As Short
        IsToolNameSelectUnit = False
        unit = getUnitIDFromName(unitName) - 1
        tool = getToolDataIndexFromName(toolName)
        If unit = -1 Then Exit Function
        If tool = -1 Then Exit Function

        If CFGFileData.Tool.UnitData(unit).SelectTool(tool) Then IsToolNameSelectUnit = True
    End Function
    '*_*Conditions_DataGridのコンボボックス関連
    Private Sub Conditions_DataGrid_EditingControlShowing(ByVal sender As Object, e As DataGridViewEditingControlShowingEventArgs) Handles Conditions_DataGrid.EditingControlShowing
        'コンボボックスの場合に操作
        If TypeOf e.Control Is DataGridViewComboBoxEditingControl Then
            ' DataGridView reuses its editing controls between edits. A handler is therefore
            ' attached here each time editing starts and removed in CellEndEdit, so one selection
            ' does not fire the handler repeatedly.
            Dim dgv As DataGridView = CType(sender, DataGridView)

            '編集のために表示されているコントロールを取得
            'UnitComboBox
            If dgv.CurrentCell.OwningColumn.Index = Unit_Column.Index Then
                ' The editing control is kept in a form field so that CellEndEdit can detach
                ' exactly the handler that was added.
                Conditions_DataGrid_UnitComboBox = CType(e.Control, DataGridViewComboBoxEditingControl)
                AddHandler Conditions_DataGrid_UnitComboBox.SelectedIndexChanged, AddressOf Conditions_DataGrid_UnitComboBox_SelectedIndexChanged

                'BladeComboBox
            ElseIf dgv.CurrentCell.OwningColumn.Index = Blade_Column.Index Then
                Conditions_DataGrid_BladeComboBox = CType(e.Control, DataGridViewComboBoxEditingControl)
                AddHandler Conditions_DataGrid_BladeComboBox.SelectedIndexChanged, AddressOf Conditions_DataGrid_BladeComboBox_SelectedIndexChanged

                'UpDownCutComboBox
            ElseIf dgv.CurrentCell.OwningColumn.Index = UpDownCut_Column.Index Then
                Conditions_DataGrid_UpDownCutComboBox = CType(e.Control, DataGridViewComboBoxEditingControl)
                AddHandler Conditions_DataGrid_UpDownCutComboBox.SelectedIndexChanged, AddressOf Conditions_DataGrid_UpDownCutComboBox_SelectedIndexChanged

            End If
        End If
    End Sub
    ''' <summary>
    ''' Detaches the handler attached at edit start and clears the stored control reference. The
    ''' ElseIf chain clears only the first non-Nothing field it finds, in the order Unit, Blade,
    ''' UpDownCut.
    ''' </summary>
    Private Sub Conditions_DataGrid_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles Conditions_DataGrid.CellEndEdit
        '＊＊コントロールからハンドラを削除
        'UnitComboBox、BladeComboBox、UpDownCutComboBoxのイベントハンドラを消す
        If Not Conditions_DataGrid_UnitComboBox Is Nothing Then
            RemoveHandler Conditions_DataGrid_UnitComboBox.SelectedIndexChanged, AddressOf Conditions_DataGrid_UnitComboBox_SelectedIndexChanged
            Conditions_DataGrid_UnitComboBox = Nothing
        ElseIf Not Conditions_DataGrid_BladeComboBox Is Nothing Then
            RemoveHandler Conditions_DataGrid_BladeComboBox.SelectedIndexChanged, AddressOf Conditions_DataGrid_BladeComboBox_SelectedIndexChanged
            Conditions_DataGrid_BladeComboBox = Nothing
        ElseIf Not Conditions_DataGrid_UpDownCutComboBox Is Nothing Then
            RemoveHandler Conditions_DataGrid_UpDownCutComboBox.SelectedIndexChanged, AddressOf Conditions_DataGrid_UpDownCutComboBox_SelectedIndexChanged
            Conditions_DataGrid_UpDownCutComboBox = Nothing
        End If
    End Sub

#End Region
End Class

' Resets the cut-condition part of the condition-setting form to its default state. For a new or
' copied condition, it also adds a default row to grdCondSet. CutConditionDefaultSet first empties
' Conditions_DataGrid. It then chooses which switching combo is usable from two inputs: whether
' grdCutConditionName has rows, and the Tool.UnitSelect option. Next it unchecks or blanks each
' option field, disables the field's inputs through the matching ParamEnabledSet helper, and fills
' a few fields from NowCondSetParam defaults. When newCutCondition is True and no grdCondSet entry
' exists for lCondNo, a row of zeros and defaults is inserted, and the delete button is
' re-evaluated last. Option Strict Off lets numeric defaults go straight into Text properties and
' lets the Integer row count narrow into a Short.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports PIO = Project1.PlotModule
Partial Friend Class CondSet
    Inherits System.Windows.Forms.Form

    '直接カット条件を変えず、デフォルトに戻したいときに使う
    Private Sub CutConditionDefaultSet(ByVal newCutCondition As Boolean)

        ' Rows are dropped before anything else, so every path below starts from an empty detail
        ' grid. The delete-button check at the end reads this grid's row count.
        Conditions_DataGrid.Rows.Clear()

        '共通-------------------------------------------------------------------
        If grdCutConditionName.Rows.Count = 0 Then
            ' With no named cut condition there is nothing to edit, so the detail tab, both
            ' switching combos, each listed grid column and the copy button are made unusable.
            DetailSetting_TabEnable = False     '詳細設定タブは使用不可
            ' OwnerDrawFixed makes the TabControl raise DrawItem for each tab instead of drawing
            ' captions itself. The same mode is set again further down, so both branches end
            ' owner-drawn.
            Tab_CutSetting.DrawMode = TabDrawMode.OwnerDrawFixed    '詳細設定タブは文字色を灰色にする

            'DefaultSet------
            BaseStation_Combo.SelectedIndex = -1        '切り替えステーション
            ' The selection is cleared before the combo is disabled, so no earlier station stays
            ' displayed in a combo the user cannot change.
            setComboEnabled(BaseStation_Combo, False)        '切り替えステーション使用不可
            BaseTool_Combo.SelectedIndex = -1           '切り替えツール
            setComboEnabled(BaseTool_Combo, False)           '切り替えツール使用不可

            ' Each call passes row index 0 and False for one column. The thirteen calls run from
            ' output number through the two V-groove columns.
            Call Conditions_DataGrid_SetEnable(OutputNum_Column.Index, 0, False)  '出力No
            Call Conditions_DataGrid_SetEnable(Unit_Column.Index, 0, False)      'ステーション
            Call Conditions_DataGrid_SetEnable(Tool_Column.Index, 0, False)     'ツール名
            Call Conditions_DataGrid_SetEnable(Blade_Column.Index, 0, False)     '刃物形状
            Call Conditions_DataGrid_SetEnable(Press_Column.Index, 0, False)    '加圧力
            Call Conditions_DataGrid_SetEnable(ZPos_Column.Index, 0, False)     'Z押圧前
            Call Conditions_DataGrid_SetEnable(Speed_Column.Index, 0, False)    '速度
            Call Conditions_DataGrid_SetEnable(CuttingCount_Column.Index, 0, False)   'カット回数
            Call Conditions_DataGrid_SetEnable(UpDownCut_Column.Index, 0, False)     '片道往復
            Call Conditions_DataGrid_SetEnable(Rpm_Column.Index, 0, False)    'RPM
            Call Conditions_DataGrid_SetEnable(ZSpeed_Column.Index, 0, False)    'Z速度
            Call Conditions_DataGrid_SetEnable(VUncut_Column.Index, 0, False)
            Call Conditions_DataGrid_SetEnable(VOffset_Column.Index, 0, False)


            ' Copying needs an existing condition to copy from, so the button stays off while the
            ' name grid is empty.
            CopyCutCondition_Button.Enabled = False       'カット条件コピー
        Else        'カット条件が1件以上存在する時

            ' Station switching and tool switching are exclusive here. If UnitSelect is on, only
            ' the station combo is enabled; otherwise only the tool combo is. Both selections are
            ' cleared either way.
            If M_main.CFGFileData.Tool.UnitSelect Then        'オプション設定でステーション切り替えを選択している場合
                'DefaultSet------
                BaseStation_Combo.SelectedIndex = -1        '切り替えステーション
                setComboEnabled(BaseStation_Combo, True)        '切り替えステーション使用可
                BaseTool_Combo.SelectedIndex = -1           '切り替えツール
                setComboEnabled(BaseTool_Combo, False)           '切り替えツール使用不可
            Else
                'DefaultSet------
                BaseStation_Combo.SelectedIndex = -1        '切り替えステーション
                setComboEnabled(BaseStation_Combo, False)           '切り替えステーション使用不可
                BaseTool_Combo.SelectedIndex = -1           '切り替えツール
                setComboEnabled(BaseTool_Combo, True)        '切り替えツール使用可
            End If

        End If

        ' The default is assigned without ToString and converted implicitly. The same value is
        ' written to the new grdCondSet row below.
        WorkThickness_Text.Text = NowCondSetParam.WorkThickness.DefaultParam   'ワーク厚さのテキスト

        '加工条件----------------------------------------------------------------
        'カット指令欄
        CutAngleForCircle_360_Option.Checked = True         '円カット360
        ' Both options are set explicitly so that 360 is the only one checked. The new grdCondSet
        ' row stores the matching string "360".
        CutAngleForCircle_390_Option.Checked = False        '円カット390

        'カットOP
        '開始押圧変更
        StartPenPressCorrect_Check.Checked = False          'チェック設定
        ' Each optional feature below follows the same order: uncheck the box, blank its inputs,
        ' then call its ParamEnabledSet(False). The inputs then end up disabled to match the
        ' unchecked box.
        StartPenPressCorrect_Text.Text = ""                 'テキストボックス
        Call StartPenPressCorrect_ParamEnabledSet(False)    '無効化

        '細工カット速度
        ArcCutSpeed_Check.Checked = False                   'チェック設定
        ArcCutSpeed_Text.Text = ""                          'テキストボックス
        Call ArcCutSpeed_ParamEnabledSet(False)             '無効化

        '最小ダイヤ設定
        MinDiameter_Check.Checked = False                   'チェック設定
        MinDiameter_Text.Text = ""                          'テキストボックス
        ' Even fields that only apply when the minimum-diameter option is on are blanked.
        ' Re-enabling the option therefore never shows values from the previous condition.
        MinArcRadius_Text.Text = ""                         '小Rカット(発生するSR角≦θなら小Rとみなす)
        MinDiameterToolNum_Text.Text = ""                   '内輪ツール番号
        ' SelectedIndex -1 leaves the station, tool and blade combos with no item selected, rather
        ' than the first item.
        MinDiameterToolUnit_ComboBox.SelectedIndex = -1     '内輪ステーション
        MinDiameterTool_ComboBox.SelectedIndex = -1         '内輪ツール
        MinDiameterBlade_Combo.SelectedIndex = -1           '内輪刃物形状
        MinDiameterPress_Text.Text = ""                     '内輪加圧力
        MinDiameterZPos_Text.Text = ""                      '内輪Z押圧前
        MinDiameterSpeed_Text.Text = ""                     '内輪速度
        MinDiameterZSpeed_Text.Text = ""                    '内輪Z押圧速度
        Call MinDiameter_ParamEnabledSet(False)             '無効化

        '円カット角度補正
        CircleThetaCorrect_Check.Checked = False            'チェック設定
        ' All 21 angle boxes are blanked (three heads by seven ranges). The new grdCondSet row
        ' likewise holds 21 Unit DEG columns, three units by seven, each set to 0.
        CircleThetaCorrectSitaHead1Text1.Text = ""          'θ～
        CircleThetaCorrectSitaHead1Text2.Text = ""          '～
        CircleThetaCorrectSitaHead1Text3.Text = ""          '～
        CircleThetaCorrectSitaHead1Text4.Text = ""          '～
        CircleThetaCorrectSitaHead1Text5.Text = ""          '～
        CircleThetaCorrectSitaHead1Text6.Text = ""          '～
        CircleThetaCorrectSitaHead1Text7.Text = ""          '～
        CircleThetaCorrectSitaHead2Text1.Text = ""          'φ～
        CircleThetaCorrectSitaHead2Text2.Text = ""          '～
        CircleThetaCorrectSitaHead2Text3.Text = ""          '～
        CircleThetaCorrectSitaHead2Text4.Text = ""          '～
        CircleThetaCorrectSitaHead2Text5.Text = ""          '～
        CircleThetaCorrectSitaHead2Text6.Text = ""          '～
        CircleThetaCorrectSitaHead2Text7.Text = ""          '～
        CircleThetaCorrectSitaHead3Text1.Text = ""          'θ～
        CircleThetaCorrectSitaHead3Text2.Text = ""          '～
        CircleThetaCorrectSitaHead3Text3.Text = ""          '～
        CircleThetaCorrectSitaHead3Text4.Text = ""          '～
        CircleThetaCorrectSitaHead3Text5.Text = ""          '～
        CircleThetaCorrectSitaHead3Text6.Text = ""          '～
        CircleThetaCorrectSitaHead3Text7.Text = ""          '～
        Call CircleThetaCorrect_ParamEnabledSet(False)      '無効化

        '円半径によるカット回数変更
        CircleCutCount_Check.Checked = False                'チェック設定
        ' The diameter threshold and the added or subtracted cut count are cleared together, so a
        ' half-filled pair cannot remain.
        CircleCutCountDiameter_Text.Text = ""               '～のとき
        CircleCutCountPlusCutTimes_Text.Text = ""           '加減カット回数
        Call CircleCutCount_ParamEnabledSet(False)          '無効化

        'フルート
        Flute_Check.Checked = False                         'チェック設定
        FlutePress_Text.Text = ""                           '加圧力
        FluteZPos_Text.Text = ""                            'Z押圧前
        ' Unlike the other flute fields, the conversion angle is refilled from the FluteDeg
        ' default instead of being left blank.
        FluteDeg_Text.Text = NowCondSetParam.FluteDeg.DefaultParam                           '変換角度
        FluteSpeed_Text.Text = ""                           '速度
        PlotModule.Set_CondSet_DetealSettingActive(CondSet_DetealSettingActive, "")
        ' SetDetealSettingTabEnable runs only after PlotModule.Set_CondSet_DetealSettingActive has
        ' been given CondSet_DetealSettingActive, so this order is kept.
        Call SetDetealSettingTabEnable()                    '無効化

        'カットオプション設定----------------------------------------------------------
        'フライス
        '外への抜け
        MillingUseOut_Check.Checked = False                 'チェック設定
        'スタート・エンド
        MillingAdStEnd_Check.Checked = False                'チェック設定
        'ドリル
        MillingDrill_Check.Checked = False                  'チェック設定
        ' The drill option has no text inputs, so only its checkbox and enabled state are reset.
        Call MillingDrill_ParamEnabledSet(False)            '無効化
        'ジョイント設定
        MillingJointSet_Check.Checked = False               'チェック設定
        ' Joint count, length and remaining height are blanked together, and the pause checkbox is
        ' unchecked before the group is disabled.
        MillingJointNum_Text.Text = ""                      '箇所数
        MillingJointLong_Text.Text = ""                     '長さL
        MillingJointHeight_Text.Text = ""                   '残り高さh
        MillingJointPause_Check.Checked = False             '途中一時停止
        Call MillingJointSet_ParamEnabledSet(False)         '無効化
        '仕上げ代カット
        MillingFinishCut_Check.Checked = False              'チェック設定
        ' The finish-cut offset is cleared before MillingFinishCut_ParamEnabledSet(False), so a
        ' stale offset cannot reappear when the option is switched back on.
        MillingFinishOffset_Text.Text = ""                  '補正量
        Call MillingFinishCut_ParamEnabledSet(False)        '無効化
        'ハッチング
        MillingHatching_Check.Checked = False               'チェック設定
        MillingHatchSpace_Text.Text = ""                    '間隔
        Call MillingHatching_ParamEnabledSet(False)         '無効化
        ' The hatch direction is cleared after the hatching inputs are disabled, so the combo ends
        ' with no selection whatever its enabled state.
        MillingHatchType_ComboBox.SelectedIndex = -1        '方向
        'V方向開き
        VCutPosL_Option.Checked = False                     '左
        ' Right is the default opening side. Both options are written so the left one does not
        ' stay checked.
        VCutPosR_Option.Checked = True                      '右
        ' This blank is overwritten a few lines down by VCutFoldW's default, so the box finally
        ' shows the default width.
        VCutFoldW_Text.Text = ""                            '開き幅
        ' The V-groove uncut and fold-width boxes show NowCondSetParam defaults. The matching
        ' columns in a new grdCondSet row are written as 0.
        VCutZUncutSingle_Text.Text = NowCondSetParam.VCutZUncutSingle.DefaultParam.ToString()
        VCutZUncutDouble_Text.Text = NowCondSetParam.VCutZUncutDouble.DefaultParam.ToString()
        VCutFoldWSingle_Text.Text = NowCondSetParam.VCutFoldWSingle.DefaultParam.ToString()
        VCutFoldW_Text.Text = NowCondSetParam.VCutFoldW.DefaultParam.ToString()
        ' Auto is the default for both single and double fold; each manual radio is unchecked
        ' explicitly.
        VCutFoldSingle_Auto_Radio.Checked = True
        VCutFoldSingle_Manual_Radio.Checked = False
        VCutFoldDouble_Auto_Radio.Checked = True
        VCutFoldDouble_Manual_Radio.Checked = False

        ' Both option tabs are disabled here for every path, including when named conditions
        ' exist.
        Milling_TabEnable = False           'フライスオプションタブを無効にする
        VCut_TabEnable = False              'V溝オプションタブを無効にする

        ' Rendering is left to owner drawing on every path, matching the empty-name case above.
        Tab_CutSetting.DrawMode = TabDrawMode.OwnerDrawFixed     'タブの文字色を灰色にする

        '新規New or 条件コピーの時
        If newCutCondition Then
            ' A Short is used; the value is compared only against -1.
            Dim CondSetID As Short

            ' A result of -1 is treated as "no grdCondSet entry for lCondNo". An existing entry is
            ' therefore never duplicated, even for a copy.
            CondSetID = PlotModule.FindCondSetID(lCondNo)

            ' Only here is grdCondSet changed; the rest of the method only touches controls.
            If CondSetID = -1 Then
                ' The row is inserted just before the current last row. For example, with 5 rows
                ' rCount is 4, the new row takes index 4 and the old last row moves to 5. The grid
                ' needs at least one row, or the index would be -1. Overflow of the Short
                ' conversion occurs past 32,768 rows.
                Dim rCount As Short = grdCondSet.Rows.Count - 1
                ' Insert receives a single empty value, so only the first cell is filled. The
                ' assignments that follow address the new row through rCount.
                grdCondSet.Rows.Insert(rCount, "")

                'データグリッドの内容を変更する
                grdCondSet.Item(grdCondSet_CONDNO_Column.Index, rCount).Value = lCondNo
                ' The new row's thickness equals the default shown in WorkThickness_Text, so the
                ' grid and the form agree.
                grdCondSet.Item(grdCondSet_mWorkTHICKNESS_Column.Index, rCount).Value = NowCondSetParam.WorkThickness.DefaultParam
                grdCondSet.Item(grdCondSet_CircleOverCut_Column.Index, rCount).Value = "360"
                ' Flags are stored as 0, meaning off, matching the unchecked options reset above.
                grdCondSet.Item(grdCondSet_SITAFLAG_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_STARTPRESS_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_ArcCutSpeedFlag_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_ArcCutSpeed_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_MinDiameter_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_MINMUMR_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_MINARC_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_MINUnit_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_MINTOOL_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_MINRCUTTERID_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_MINPRESS_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_MINRZPOS_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_MINRSPEED_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_MINRZSPEED_Column.Index, rCount).Value = 0
                ' The angle-correction set flag and its 21 angles start at zero.
                grdCondSet.Item(grdCondSet_DEGSet_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit1DEG1_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit1DEG2_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit1DEG3_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit1DEG4_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit1DEG5_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit1DEG6_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit1DEG7_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit2DEG1_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit2DEG2_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit2DEG3_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit2DEG4_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit2DEG5_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit2DEG6_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit2DEG7_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit3DEG1_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit3DEG2_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit3DEG3_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit3DEG4_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit3DEG5_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit3DEG6_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_Unit3DEG7_Column.Index, rCount).Value = 0

                ' The circle cut-count option, its diameter and its added count all start at zero,
                ' matching the cleared text boxes.
                grdCondSet.Item(grdCondSet_CircleCutCount_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_CircleCutCountDiameter_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_CircleCutCountPlusCutTimes_Column.Index, rCount).Value = 0


                '> Revision 5.1.1
                grdCondSet.Item(grdCondSet_FluteFlag_Column.Index, rCount).Value = 0            'フルートチェック初期値bug対応
                grdCondSet.Item(grdCondSet_FlutePressure_Column.Index, rCount).Value = 0         'フルート加圧力bug対応
                grdCondSet.Item(grdCondSet_FluteZpos_Column.Index, rCount).Value = 0             'フルートZ押圧前bug対応
                ' The flute speed is stored as 1, while FluteSpeed_Text was blanked above.
                grdCondSet.Item(grdCondSet_FluteSpeed_Column.Index, rCount).Value = 1            'フルート速度bug対応
                ' The angle here is the literal 45, whereas FluteDeg_Text takes
                ' NowCondSetParam.FluteDeg's default.
                grdCondSet.Item(grdCondSet_FluteDeg_Column.Index, rCount).Value = 45             'フルート変換角度bug対応
                '< Revision 5.1.1

                ' ---------------------> オプション設定
                grdCondSet.Item(grdCondSet_mUseOut_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_mAdStEnd_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_mDrill_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_mJointSet_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_mJointNum_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_mJointL_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_mJointH_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_mJointPause_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_mFinishCut_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_mFinishOffset_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_mHatching_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_mHatchSpace_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_mHatchType_Column.Index, rCount).Value = 0
                '> Revision 5.1.1
                grdCondSet.Item(grdCondSet_mHatchRemain_Column.Index, rCount).Value = 0
                '< Revision 5.1.1
                grdCondSet.Item(grdCondSet_vPos_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_vFoldW_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_vDir_Column.Index, rCount).Value = 0

                '> Revision 5.1.1
                grdCondSet.Item(grdCondSet_vZUncutSingle_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_vZUncutDouble_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_vFoldWSingle_Column.Index, rCount).Value = 0
                '< Revision 5.1.1

                grdCondSet.Item(grdCondSet_vTheta_Column.Index, rCount).Value = 0
                ' Both fold-way columns start at 0, while the form's Auto radios were checked
                ' above.
                grdCondSet.Item(grdCondSet_vCutFoldSingleWay_Column.Index, rCount).Value = 0
                grdCondSet.Item(grdCondSet_vCutFoldDoubleWay_Column.Index, rCount).Value = 0
            End If
        End If

        '>5.0.0 
        '初期化後条件が1件も登録されていなければ削除ボタンを無効にする
        If Conditions_DataGrid.Rows.Count = 0 Then
            ' Deleting is allowed only when Conditions_DataGrid holds rows after the reset. The
            ' check runs after every step above, so whatever they left in the grid is what counts.
            Cond_Del_Button.Enabled = False
        Else
            Cond_Del_Button.Enabled = True
        End If
        '<5.0.0 

    End Sub

End Class

' Event handlers of the CondSet form for the thickness combo, the cancel button and the check
' boxes for minimum diameter, start pen pressure, arc cut speed and circle theta. Picking a
' thickness either looks up its ID in grdATU or, for the trailing resource entry, opens
' SelectAtusa and may start a blank condition table numbered one above GetMaxcondno. Each check
' box handler first enables or greys its related controls through a ParamEnabledSet helper. It
' then writes 1 or 0 into the grdCondSet row that FindCondSetID returns for lCondNo. The minimum
' diameter and arc speed checks exclude each other, and code that changes the combo itself relies
' on the one-shot flag fAtuComboRecall to keep this handler from running again.
Imports System.Math
Imports netDxf

Partial Friend Class CondSet
    Inherits System.Windows.Forms.Form

#Region "イベント処理"

#Region "フォーム イベント処理"

    ''' <summary>
    ''' Sets lSelAtuID for the chosen thickness, stores it in the Etmemory entry at Eizumenid, and
    ''' keeps the resource entry str1031 as the last combo item.
    ''' </summary>
    Private Sub ATUCombo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ATUCombo.SelectedIndexChanged

        Dim cntr, cntr2, cntr3, i As Short
        Dim str_name As String = ""
        Dim result As DialogResult
        Dim flag As Boolean
        Dim atsuval As Single
        Dim allselectatusa(20) As String

        '使用厚決定フラグOFF
        If testCutConditionNameModeFlag = True Then
            Exit Sub
        End If

        ' When either mode flag is set, the handler does nothing, so lCondNo, lSelAtuID and
        ' AtsusaNo keep their values.
        If fCopyCondProcess = True Then
            Exit Sub
        End If

        '後の変更処理でのイベント発生防止
        If fAtuComboRecall = True Then
            ' One-shot guard: code below sets fAtuComboRecall to True just before it changes the
            ' selection or the selected item itself. The event raised by that change lands here,
            ' clears the flag and returns, so the dialog and the table reset do not run a second
            ' time.
            fAtuComboRecall = False
            Exit Sub
        End If

        '使用厚が選択されていない場合は処理を行わない
        If ATUCombo.SelectedIndex = -1 Then
            Exit Sub
        End If

        '前回選択値と同じものが選択された場合は処理を行わない
        If str_name = ATUCombo.Text Then
            Exit Sub
        End If

        '初期化
        lCondNo = 0

        If ATUCombo.Text = "" Then
            Exit Sub
        End If


        If fDispForm = False Then fOldDontRewrite = False
        '選択したもの選択関数を呼ぶ
        str_name = My.Resources.str1031
        ' The resource string str1031 is kept as the last combo item, as the end of this handler
        ' shows. Choosing it opens SelectAtusa instead of looking up a listed thickness.
        If ATUCombo.Text = str_name Then
            '使用厚さ条件設定を呼ぶ

            CopyCutCondition_Button.Enabled = False

            flag = False

            ReDim allselectatusa(ATUCombo.Items.Count - 1)
            For cntr = 0 To ATUCombo.Items.Count - 1
                allselectatusa(cntr) = ATUCombo.Items.Item(cntr)
            Next

            cntr3 = ATUCombo.Items.Count - 1

            Err.Clear()
            ' SelectAtusa is shown modally and disposed right away. Its result is read afterwards
            ' from EobjSetProp, not from the dialog.
            result = SelectAtusa.ShowDialog

            SelectAtusa.Dispose()

            If result = System.Windows.Forms.DialogResult.Cancel Then


                lSelAtuID = 0
                fAtuComboRecall = True
                ' On cancel, the selection is cleared with the recall flag set, so the resulting
                ' -1 selection event is swallowed. The handler then exits before AtsusaNo is
                ' written.
                ATUCombo.SelectedIndex = -1

                Err.Clear()
                Exit Sub
            End If

            atsuval = EobjSetProp.SelAtusa
            ' Count - 2 stops before the trailing str1031 item. Example: with items 1.0, 2.0 and
            ' str1031, a dialog value of 2.0 selects index 1 and sets flag. A value of 3.0 matches
            ' nothing and leaves index 2, the str1031 item, selected.
            For cntr = 0 To ATUCombo.Items.Count - 2
                If atsuval = CSng(ATUCombo.Items(cntr)) Then
                    lSelAtuID = 0
                    fAtuComboRecall = True
                    ATUCombo.SelectedIndex = cntr
                    flag = True
                    Exit For
                End If
            Next

            fAtuComboRecall = True
            ' Writes the chosen thickness into the selected slot. On a match, it rewrites the same
            ' value. With no match, it overwrites the str1031 item, giving 1.0, 2.0, 3.0, and the
            ' check at the end of the handler appends str1031 again.
            ATUCombo.Items(ATUCombo.SelectedIndex) = CStr(atsuval)
            lSelAtuID = EobjSetProp.SelAtuID


            ' Grows iAtuID to Count + 2 elements while keeping the old IDs, so the selected index
            ' is in range before the ID is stored at it.
            ReDim Preserve iAtuID(ATUCombo.Items.Count + 1)

            iAtuID(ATUCombo.SelectedIndex) = lSelAtuID

            EditGrid.Enabled = True

            If flag = False Then

                ' No listed thickness matched, so a new condition number one above the current
                ' maximum is taken and every editing control is reset for a blank table.
                lCondNo = GetMaxcondno() + 1

                NewJokenTable = True
                GridFocusFlag = False
                ' DispProcess stays True while the controls and grid are reset. It is dropped only
                ' for focus and JokenCheck, then raised again for the final cell move.
                DispProcess = True
                EditGrid.Enabled = False


                '加工リセットボタン
                '新しいテーブルを展開する処理
                '*****条件テーブル用初期化処理*****
                MinDiameterPress_Text.Text = ""
                MinDiameterSpeed_Text.Text = ""
                MinDiameter_Text.Text = ""
                MinArcRadius_Text.Text = ""
                MinDiameterToolNum_Text.Text = ""

                MinDiameterOutputPen_Label.Checked = True
                MinDiameterOutputCut_Label.Checked = False

                MinDiameterBlade_Combo.SelectedIndex = -1
                MinDiameterOutputPen_Label.Checked = True
                ' These boxes were emptied a few lines above and now get 0, so the blank table
                ' starts with zero minimum diameter and arc radius.
                MinDiameter_Text.Text = 0
                MinArcRadius_Text.Text = 0

                '使用工具設定タブ
                ZAICombo.Enabled = False
                ' Both selectors stay disabled while the new table is set up, and the check after
                ' JokenCheck tests this state.
                ATUCombo.Enabled = False

                MaxJokenRows = 0

                '共通条件設定
                '共通条件設定タブのグリッド
                StartPenPressCorrect_Check.CheckState = CheckState.Unchecked
                StartPenPressCorrect_Text.Text = ""

                CircleThetaCorrectSitaHead1Text1.Text = ""
                CircleThetaCorrectSitaHead2Text1.Text = ""

                CircleThetaCorrectSitaHead1Text2.Text = ""
                CircleThetaCorrectSitaHead2Text2.Text = ""

                CircleThetaCorrectSitaHead1Text3.Text = ""
                CircleThetaCorrectSitaHead2Text3.Text = ""

                CircleThetaCorrectSitaHead1Text4.Text = ""
                CircleThetaCorrectSitaHead2Text4.Text = ""

                CircleThetaCorrectSitaHead1Text5.Text = ""
                CircleThetaCorrectSitaHead2Text5.Text = ""

                CircleThetaCorrectSitaHead1Text6.Text = ""
                CircleThetaCorrectSitaHead2Text6.Text = ""

                CircleThetaCorrectSitaHead1Text7.Text = ""
                CircleThetaCorrectSitaHead2Text7.Text = ""

                CircleThetaCorrectSitaHead3Text1.Text = ""
                CircleThetaCorrectSitaHead3Text2.Text = ""

                CircleThetaCorrectSitaHead3Text3.Text = ""
                CircleThetaCorrectSitaHead3Text4.Text = ""

                CircleThetaCorrectSitaHead3Text5.Text = ""
                CircleThetaCorrectSitaHead3Text6.Text = ""

                CircleThetaCorrectSitaHead3Text7.Text = ""

                MillingUseOut_Check.CheckState = False
                MillingAdStEnd_Check.CheckState = False
                MillingDrill_Check.CheckState = False
                MillingJointSet_Check.CheckState = False
                MillingFinishCut_Check.CheckState = False
                MillingHatching_Check.CheckState = False

                CircleCutCountDiameter_Text.Text = ""
                CircleCutCountPlusCutTimes_Text.Text = ""

                MillingJointNum_Text.Text = ""
                MillingJointLong_Text.Text = ""
                MillingJointHeight_Text.Text = ""
                MillingJointPause_Check.CheckState = False

                MillingFinishOffset_Text.Text = ""
                MillingHatchSpace_Text.Text = ""

                WorkThickness_Text.Text = ""

                VCutPosL_Option.Checked = False
                VCutPosR_Option.Checked = True

                VCutFoldW_Text.Text = ""
                VCutTripleCheck.CheckState = CheckState.Unchecked
                VCutZUncutSingle_Text.Text = ""
                VCutZUncutDouble_Text.Text = ""
                VCutFoldWSingle_Text.Text = ""

                '円弧切断速度 
                ArcCutSpeed_Check.Checked = False
                ArcCutSpeed_Text.Text = ""
                ' Clears columns 0 to 8 of rows 0 to 99, so EditGrid must have at least 9 columns
                ' and 100 rows or this indexing throws.
                For cntr2 = 0 To 99
                    For cntr = 0 To 8
                        EditGrid.Item(cntr, cntr2).Value = ""
                    Next
                Next

                EditGrid.CurrentCell = EditGrid.Item(0, 0)

                GridFocusFlag = True
                SelectedRow = 0
                SelectedCol = 0

                DispProcess = False

                EditGrid.Enabled = True

                If (fDispForm = False) Then EditGrid.Focus()

                ' JokenCheck runs with the grid enabled, the current cell at row 0, column 0, and
                ' the blanked values still in place.
                JokenCheck()

                DispProcess = True
                EditGrid.CurrentCell = EditGrid.Item(0, 0)
                DispProcess = False


                ' Both combos were disabled above. If they are still disabled after JokenCheck,
                ' the pen output choice and the zero diameter and radius are applied again.
                If ZAICombo.Enabled = False And ATUCombo.Enabled = False Then


                    MinDiameterOutputPen_Label.Checked = True
                    MinDiameter_Text.Text = 0
                    MinArcRadius_Text.Text = 0

                End If


                '切断形状設定タブ
                '切り込み接続
                MillingJointNum_Text.Text = "1"
                MillingJointLong_Text.Text = "5.0"
                MillingJointHeight_Text.Text = "1.0"

                '生成面取り（ＣＦ）
                MillingFinishOffset_Text.Text = "0.0"

                '生成ハッチング（ＨＡ）
                MillingHatchSpace_Text.Text = "1.0"


                '生成Ｖカット

                'Ｖのおれ巾
                VCutFoldW_Text.Text = "0.0"
                'Ｖカット深さ
                VCutZUncutSingle_Text.Text = "0.0"
                VCutZUncutDouble_Text.Text = "0.0"
                VCutFoldWSingle_Text.Text = "0.0"

                VCutZUncutSingle_Text.Visible = False
                VCutZUncutSingleUnit_Label.Visible = False

                VCutFoldWSingle_Text.Visible = False
                VCutFoldWSingleUnit_Label.Visible = False

                VCutZUncutDouble_Text.Visible = False
                VCutZUncutDoubleUnit_Label.Visible = False

                VCutFoldW_Text.Visible = False
                VCutFoldWUnit_Label.Visible = False
            Else
                ' The dialog returned a thickness already listed, so no new table is built.
                ' lCondNo stays 0 from the reset above, and JokenCheck runs on the existing data.
                NewJokenTable = False

                JokenCheck()

                If fDispForm = False Then EditGrid.Focus()

            End If

        Else

            Dim maxrow1 As Short
            Dim str_user As String

            ' A bound of Rows.Count + 1 makes the loop run to Rows.Count - 1, so rows 0 to
            ' Rows.Count - 2 are compared and the last row is skipped. Example: with 4 rows,
            ' maxrow1 is 5, rows 0 to 2 are checked, and a match in row 1 sets lSelAtuID to 2.
            maxrow1 = grdATU.Rows.Count + 1
            str_user = ATUCombo.Text

            For cntr = 1 To maxrow1 - 2
                grdATU.CurrentCell = grdATU.Item(1, cntr - 1)
                ' Column 1 holds the thickness text, and the ID is the 1-based row number. If
                ' several rows match, the last one wins. If none match, lSelAtuID keeps its
                ' previous value.
                If str_user = grdATU.CurrentCell.Value Then lSelAtuID = cntr

            Next
            ' Leaves the current cell on row Rows.Count - 2, the last row the loop compared, in
            ' the column that is current at that point.
            grdATU.CurrentCell = grdATU.Item(grdATU.CurrentCell.ColumnIndex, maxrow1 - 3)
            NewJokenTable = False

            JokenCheck()

            If fDispForm = False Then EditGrid.Focus()


        End If

        ' Reached by every path except the guard exits and the dialog cancel. The thickness ID is
        ' narrowed to Short before it is stored.
        Etmemory(Eizumenid).AtsusaNo = CShort(lSelAtuID)

        ' The non-dialog path and a matching dialog value leave str1031 last, so it is appended
        ' only after the dialog path has overwritten it.
        If ATUCombo.Items(ATUCombo.Items.Count - 1) <> str_name Then
            ATUCombo.Items.Add(str_name)
        End If

    End Sub

    ''' <summary>
    ''' Closes MachineInfoDialog if it is not yet disposed. It restores CommentOutput from
    ''' BeforeCommentOutput when commentOutputStatus is 1, then closes the form with
    ''' DialogResult.Cancel.
    ''' </summary>
    Private Sub CancelButton_Renamed_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CancelButton.Click

        dbOpen()


        '条件確認用ダイアログのロード
        CondSetDialogLoad = False


        '条件確認用ダイアログのアンロード
        If Not MachineInfoDialog.IsDisposed Then
            MachineInfoDialog.Close()
            MachineInfoDialog.Dispose()
        End If

        If commentOutputStatus = 1 Then
            INIFileData.Other.CommentOutput = BeforeCommentOutput
        End If

        ' DoEvents lets pending messages run before the result is set, and again after Close.
        Application.DoEvents()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel

        Me.Close()

        Application.DoEvents()

    End Sub

    ''' <summary>
    ''' The enabled state changes first, so the controls update even when no grdCondSet row exists
    ''' for lCondNo. In that case only the mutual exclusion and the grid write are skipped.
    ''' </summary>
    Private Sub ChkMinR_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MinDiameter_Check.CheckStateChanged

        Dim value2 As Short

        Dim idx_targetCutCond As Short

        ' CBool of a CheckState is True for both Checked and Indeterminate, and False only for
        ' Unchecked.
        Call MinDiameter_ParamEnabledSet(CBool(MinDiameter_Check.CheckState))

        idx_targetCutCond = FindCondSetID(CShort(lCondNo))
        If (idx_targetCutCond = -1) Then
            Exit Sub
        End If

        If (MinDiameter_Check.Checked = True) Then
            value2 = 1

            '**最小径と円弧加工速度の排他制御**
            ArcCutSpeed_Check.CheckState = False
            ArcCutSpeed_Check.Enabled = False

        Else
            value2 = 0

            ArcCutSpeed_Check.Enabled = True


        End If

        grdCondSet.Item(grdCondSet_MinDiameter_Column.Index, idx_targetCutCond).Value = value2

    End Sub

    ''' <summary>
    ''' When enabling, the blade, press, Z position, speed and Z speed inputs are only switched on,
    ''' never off, by the tool flags. Inputs whose flag is False keep whatever state they already
    ''' had.
    ''' </summary>
    Private Sub MinDiameter_ParamEnabledSet(ByVal setEnabled As Boolean)

        Dim idx_CFG As Short
        Dim flg_UnitComboEnabled As Boolean

        idx_CFG = -1
        flg_UnitComboEnabled = True

        If (setEnabled = True) Then

            '************************最小径加工*****************
            MinDiameter_Text.BackColor = System.Drawing.SystemColors.Window
            MinDiameter_Text.Enabled = True


            MinArcRadius_Text.BackColor = System.Drawing.SystemColors.Window
            MinArcRadius_Text.Enabled = True

            '最小
            MinArcRadius_Label.ForeColor = System.Drawing.SystemColors.ControlText
            MinDiameter_Label.ForeColor = System.Drawing.SystemColors.ControlText


            '最小径加工・出力条件
            MinDiameterOutputCondition_Frame.Enabled = True

            '単位あり  単位とその下のコンボボックス
            '単位なし　下のコンボボックス
            '入力単位
            If (CFGFileData.Tool.UnitSelect = True) Then
                MinDiameterToolUnit_ComboBox.Enabled = True
                MinDiameterToolUnit_ComboBox.BackColor = System.Drawing.SystemColors.Window
                MinDiameterToolUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
            End If

            '工具名
            If (CFGFileData.Tool.UnitSelect = True) Then
                If (MinDiameterToolUnit_ComboBox.SelectedIndex <> -1) Then
                    MinDiameterTool_ComboBox.Enabled = True
                    MinDiameterTool_ComboBox.BackColor = System.Drawing.SystemColors.Window
                    MinDiameterTool_Label.ForeColor = System.Drawing.SystemColors.ControlText
                Else
                    ' With unit selection configured but no unit chosen, the tool combo and all
                    ' tool parameter inputs are left as they were.
                    flg_UnitComboEnabled = False
                End If
            Else
                MinDiameterTool_ComboBox.Enabled = True
                MinDiameterTool_ComboBox.BackColor = System.Drawing.SystemColors.Window
                MinDiameterTool_Label.ForeColor = System.Drawing.SystemColors.ControlText
            End If

            '****単位コンボ,工具名コンボが有効
            '再表示中(即ち,加工条件->CFG)はもはやセットされている可能性があるので,あえて,値を参照して排他
            If (flg_UnitComboEnabled = True) Then

                'ツール＿NAME選択
                If (CFGFileData.Tool.ToolNameSelect = True) Then
                    If (MinDiameterTool_ComboBox.SelectedIndex <> -1) Then
                        ' A tool name that getToolDataIndexFromName cannot resolve returns -1, and
                        ' no parameter input is enabled from it.
                        idx_CFG = getToolDataIndexFromName(MinDiameterTool_ComboBox.Text)
                        If (idx_CFG <> -1) Then
                            If (CFGFileData.Tool.ToolData(idx_CFG).BladeSet = True) Then
                                MinDiameterBlade_Combo.Enabled = True
                                MinDiameterBlade_Combo.BackColor = System.Drawing.SystemColors.Window
                                MinDiameterBlade_Label.ForeColor = System.Drawing.SystemColors.ControlText
                            End If
                            If (CFGFileData.Tool.ToolData(idx_CFG).PressSet = True) Then
                                MinDiameterPress_Text.BackColor = System.Drawing.SystemColors.Window
                                MinDiameterPress_Text.Enabled = True
                                MinDiameterPress_Label.ForeColor = System.Drawing.SystemColors.ControlText
                                MinDiameterPressUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
                            End If
                            If (CFGFileData.Tool.ToolData(idx_CFG).ZPosSet = True) Then
                                MinDiameterZPos_Text.BackColor = System.Drawing.SystemColors.Window
                                MinDiameterZPos_Text.Enabled = True
                                MinDiameterZPos_Label.ForeColor = System.Drawing.SystemColors.ControlText
                                MinDiameterZPosUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
                            End If
                            If (CFGFileData.Tool.ToolData(idx_CFG).SpeedSet = True) Then
                                MinDiameterSpeed_Text.BackColor = System.Drawing.SystemColors.Window
                                MinDiameterSpeed_Text.Enabled = True
                                MinDiameterSpeed_Label.ForeColor = System.Drawing.SystemColors.ControlText
                                MinDiameterSpeedUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
                            End If
                            If (CFGFileData.Tool.ToolData(idx_CFG).ZSpeedSet = True) Then
                                MinDiameterZSpeed_Text.BackColor = System.Drawing.SystemColors.Window
                                MinDiameterZSpeed_Text.Enabled = True
                                MinDiameterZSpeed_Label.ForeColor = System.Drawing.SystemColors.ControlText
                                MinDiameterZSpeedUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
                            End If
                        End If
                    End If
                End If
                '****工具N番号選択
                '数値なのか
                If (CFGFileData.Tool.ToolNumberSelect = True) Then
                    ' The name branch and the number branch can both run. A numeric tool entry
                    ' uses the shared BaseToolParam flags instead of a per-tool entry.
                    If (IsNumeric(MinDiameterTool_ComboBox.Text) = True) Then

                        If (CFGFileData.Tool.BaseToolParam.BladeSet = True) Then
                            MinDiameterBlade_Combo.Enabled = True
                            MinDiameterBlade_Combo.BackColor = System.Drawing.SystemColors.Window
                            MinDiameterBlade_Label.ForeColor = System.Drawing.SystemColors.ControlText
                        End If
                        If (CFGFileData.Tool.BaseToolParam.PressSet = True) Then
                            MinDiameterPress_Text.BackColor = System.Drawing.SystemColors.Window
                            MinDiameterPress_Text.Enabled = True
                            MinDiameterPress_Label.ForeColor = System.Drawing.SystemColors.ControlText
                            MinDiameterPressUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
                        End If
                        If (CFGFileData.Tool.BaseToolParam.ZPosSet = True) Then
                            MinDiameterZPos_Text.BackColor = System.Drawing.SystemColors.Window
                            MinDiameterZPos_Text.Enabled = True
                            MinDiameterZPos_Label.ForeColor = System.Drawing.SystemColors.ControlText
                            MinDiameterZPosUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
                        End If
                        If (CFGFileData.Tool.BaseToolParam.SpeedSet = True) Then
                            MinDiameterSpeed_Text.BackColor = System.Drawing.SystemColors.Window
                            MinDiameterSpeed_Text.Enabled = True
                            MinDiameterSpeed_Label.ForeColor = System.Drawing.SystemColors.ControlText
                            MinDiameterSpeedUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
                        End If
                        If (CFGFileData.Tool.BaseToolParam.ZSpeedSet = True) Then
                            MinDiameterZSpeed_Text.BackColor = System.Drawing.SystemColors.Window
                            MinDiameterZSpeed_Text.Enabled = True
                            MinDiameterZSpeed_Label.ForeColor = System.Drawing.SystemColors.ControlText
                            MinDiameterZSpeedUnit_Label.ForeColor = System.Drawing.SystemColors.ControlText
                        End If

                    End If
                End If
            End If

        Else

            ' Disabling greys every minimum diameter input and label, including the unit combo and
            ' the output frame, whatever the configuration flags say.
            MinDiameter_Text.BackColor = Color.LightGray
            MinDiameter_Text.Enabled = False
            MinArcRadius_Text.BackColor = Color.LightGray
            MinArcRadius_Text.Enabled = False

            MinDiameterToolUnit_ComboBox.Enabled = False
            MinDiameterToolUnit_ComboBox.BackColor = Color.LightGray
            MinDiameterTool_ComboBox.Enabled = False
            MinDiameterTool_ComboBox.BackColor = Color.LightGray
            MinDiameterBlade_Combo.Enabled = False
            MinDiameterBlade_Combo.BackColor = Color.LightGray
            MinDiameterPress_Text.BackColor = Color.LightGray
            MinDiameterPress_Text.Enabled = False
            MinDiameterZPos_Text.BackColor = Color.LightGray
            MinDiameterZPos_Text.Enabled = False
            MinDiameterSpeed_Text.BackColor = Color.LightGray
            MinDiameterSpeed_Text.Enabled = False
            MinDiameterZSpeed_Text.BackColor = Color.LightGray
            MinDiameterZSpeed_Text.Enabled = False

            MinArcRadius_Label.ForeColor = Color.Gray
            MinDiameter_Label.ForeColor = Color.Gray
            MinDiameterToolUnit_Label.ForeColor = Color.Gray
            MinDiameterTool_Label.ForeColor = Color.Gray
            MinDiameterBlade_Label.ForeColor = Color.Gray
            MinDiameterPress_Label.ForeColor = Color.Gray
            MinDiameterPressUnit_Label.ForeColor = Color.Gray
            MinDiameterZPos_Label.ForeColor = Color.Gray
            MinDiameterZPosUnit_Label.ForeColor = Color.Gray
            MinDiameterSpeed_Label.ForeColor = Color.Gray
            MinDiameterSpeedUnit_Label.ForeColor = Color.Gray
            MinDiameterZSpeed_Label.ForeColor = Color.Gray
            MinDiameterZSpeedUnit_Label.ForeColor = Color.Gray

            MinDiameterOutputCondition_Frame.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Follows the same order as the other check handlers: update the enabled state, then write 1
    ''' or 0 into the SITAFLAG column of the lCondNo row, skipping the write when FindCondSetID
    ''' returns -1.
    ''' </summary>
    Private Sub StartPenPressCorrect_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles StartPenPressCorrect_Check.CheckStateChanged

        Dim idx_targetCutCond As Short

        Call StartPenPressCorrect_ParamEnabledSet(CBool(StartPenPressCorrect_Check.CheckState))

        Dim value As Short

        idx_targetCutCond = FindCondSetID(CShort(lCondNo))
        If (idx_targetCutCond = -1) Then
            Exit Sub
        End If

        If (StartPenPressCorrect_Check.Checked = True) Then
            value = 1
        Else
            value = 0
        End If

        grdCondSet.Item(grdCondSet_SITAFLAG_Column.Index, idx_targetCutCond).Value = value

    End Sub

    Private Sub StartPenPressCorrect_ParamEnabledSet(ByVal setEnabled As Boolean)

        If (setEnabled = True) Then
            StartPenPressCorrect_Label.ForeColor = System.Drawing.SystemColors.ControlText
            StartPenPressCorrect_Text.BackColor = System.Drawing.SystemColors.Window
            StartPenPressCorrect_Text.Enabled = True
            StartPenPressCorrectUnit_Label.Enabled = True
        Else
            StartPenPressCorrect_Label.ForeColor = Color.Gray
            StartPenPressCorrect_Text.BackColor = Color.LightGray
            StartPenPressCorrect_Text.Enabled = False
            StartPenPressCorrectUnit_Label.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Mirror of the minimum diameter handler. Checking arc speed unchecks MinDiameter_Check, whose
    ''' own handler greys its inputs and writes 0 to the minimum diameter column, and then disables
    ''' it.
    ''' </summary>
    Private Sub ArcCutSpeed_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ArcCutSpeed_Check.CheckStateChanged

        Dim value2 As Short
        Dim idx_targetCutCond As Short

        Call ArcCutSpeed_ParamEnabledSet(CBool(ArcCutSpeed_Check.CheckState))


        idx_targetCutCond = FindCondSetID(CShort(lCondNo))
        If (idx_targetCutCond = -1) Then
            Exit Sub
        End If

        If (ArcCutSpeed_Check.Checked = True) Then

            value2 = 1

            '**最小径と円弧加工速度の排他制御**
            MinDiameter_Check.CheckState = CheckState.Unchecked
            ' Disabling comes after unchecking, so the minimum diameter handler has already run
            ' and has written its 0 to the grid.
            MinDiameter_Check.Enabled = False

        Else
            value2 = 0

            MinDiameter_Check.Enabled = True

        End If

        grdCondSet.Item(grdCondSet_ArcCutSpeedFlag_Column.Index, idx_targetCutCond).Value = value2

    End Sub

    ''' <summary>
    ''' Writes 1 or 0 into the DEGSet column of the lCondNo row after
    ''' CircleThetaCorrect_ParamEnabledSet has updated the controls. Nothing is written when no row
    ''' is found.
    ''' </summary>
    Private Sub CircleThetaCorrect_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CircleThetaCorrect_Check.CheckStateChanged

        Dim idx_targetCutCond As Short
        Call CircleThetaCorrect_ParamEnabledSet(CBool(CircleThetaCorrect_Check.CheckState))

        Dim value As Short

        idx_targetCutCond = FindCondSetID(CShort(lCondNo))
        If (idx_targetCutCond = -1) Then
            Exit Sub
        End If

        If (CircleThetaCorrect_Check.Checked = True) Then
            value = 1
        Else
            value = 0
        End If

        grdCondSet.Item(grdCondSet_DEGSet_Column.Index, idx_targetCutCond).Value = value

    End Sub

    ''' <summary>
    ''' ArcCutSpeed_Label is both recoloured and enabled or disabled together with the text box.
    ''' </summary>
    Private Sub ArcCutSpeed_ParamEnabledSet(ByVal setEnabled As Boolean)

        If (setEnabled = True) Then
            ArcCutSpeed_Label.ForeColor = System.Drawing.SystemColors.ControlText
            ArcCutSpeed_Text.BackColor = System.Drawing.SystemColors.Window
            ArcCutSpeed_Text.Enabled = True
            ArcCutSpeed_Label.Enabled = True
        Else
            ArcCutSpeed_Label.ForeColor = Color.Gray
            ArcCutSpeed_Text.BackColor = Color.LightGray
            ArcCutSpeed_Text.Enabled = False
            ArcCutSpeed_Label.Enabled = False
        End If

    End Sub


#End Region


#End Region

End Class

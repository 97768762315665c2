' Validates and commits the cutting-condition dialog, and fills its condition grid and
' material/thickness selectors. ParamCheck checks the side fields in a fixed order, and
' SetButton_Click saves through dbSave and closes with OK. Changing the material clears every
' field and rebuilds the thickness combo from grdCondSet and grdATU. SetGridParam lays out the
' nine condition columns of EditGrid. CheckJoken validates the grid rows and, only when all pass,
' calls SetCondParam to copy them into TempCondition. These methods share module state such as
' DispProcess, SetProcess, ZaiText, iAtuID, lSelZaiID and lCondNo.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class CondSet
    Inherits System.Windows.Forms.Form

    '***********************************************************************************
    '   モジュール名    : OptionButton_Click
    '
    '   処理概要        : 使用工具設定変更のオプションボタンメニューをクリックすると、
    '                     使用工具設定変更ダイアログを表示する
    '
    '   補足説明        : なし
    '
    '   戻り            : なし
    '
    '   引き数          : eventSender   : System.Object
    '                   : eventArgs     : System.EventArgs
    '
    '   変更履歴        :
    '
    '                   : 2019/05/28    ver1.0.0
    '
    '***********************************************************************************
    Private Sub OptionButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ToolSetButton.Click

        ' Shows the tool setting dialog modally; Close runs only after the user dismisses it,
        ' because ShowDialog blocks until then.
        ToolSettingDialog.ShowDialog()
        ToolSettingDialog.Close()

    End Sub

    '***********************************************************************************
    '   モジュール名    : ParamCheck
    '
    '   処理概要        : ダイアログに入力している値のチェック
    '
    '   補足説明        : なし
    '
    '   戻り            : True = 正常, False = 入力エラー
    '
    '   引き数          : なし
    '
    '   変更履歴        :
    '
    '                   : 2019/05/28    ver1.0.0
    '
    '***********************************************************************************
    Private Function ParamCheck() As Boolean

        Dim dMindiameter As Single
        Dim dMinArcRadius As Single
        Dim sSitaNo As Short
        Dim str(2) As String
        Dim strSita(20) As String
        Dim strHosei As String
        Dim n As Single
        Dim sDummy As Short
        Dim SetItemJogenn As String
        Dim flgmaxsita As Boolean
        Dim MaxHosei As String

        ' Any runtime error below jumps to ParamCheckERR, which sets flgmaxsita and resumes at the
        ' following statement, so a failed conversion does not end the function. The flag is only
        ' tested right after the speed text is read in the minimum diameter block, so an error
        ' raised before that point is reported there as message 7 when execution reaches it.
        On Error GoTo ParamCheckERR

        ' Starts False so every early Exit Function reports an input error; only the last
        ' assignment, after all checks, sets True. Each failing check shows a message, focuses the
        ' offending control and exits, so only the first problem found is reported.
        ParamCheck = False

        'データの有効チェック
        flgmaxsita = False

        '4-17.最小径・最小アール半径
        If MinDiameter_Check.CheckState = System.Windows.Forms.CheckState.Checked Then
            ' The minimum diameter and arc radius must both parse as Single and be zero or
            ' greater; they are checked only while the minimum diameter option is on.
            If Single.TryParse(MinDiameter_Text.Text, dMindiameter) = False Then
                PlotModule.CallMsg(1)
                MinDiameter_Text.Focus()
                Exit Function
            End If

            If dMindiameter < 0 Then
                PlotModule.CallMsg(1)
                MinDiameter_Text.Focus()
                Exit Function
            End If

            If Single.TryParse(MinArcRadius_Text.Text, dMinArcRadius) = False Then
                PlotModule.CallMsg(2)
                MinArcRadius_Text.Focus()
                Exit Function
            End If

            If dMinArcRadius < 0 Then
                PlotModule.CallMsg(2)
                MinArcRadius_Text.Focus()
                Exit Function
            End If

            ' Press and speed matter only when at least one of the two values is nonzero; for
            ' example diameter 0 with radius 1.5 still requires a press that parses as Short.
            If (dMindiameter <> 0) Or (dMinArcRadius <> 0) Then
                If Short.TryParse(MinDiameterPress_Text.Text, sDummy) = False Then
                    PlotModule.CallMsg(6)
                    MinDiameterPress_Text.Focus()
                    Exit Function
                End If
                n = Val(MinDiameterSpeed_Text.Text)
                If flgmaxsita = True Then
                    PlotModule.CallMsg(7)
                    MinDiameterSpeed_Text.Focus()
                    Exit Function
                End If
            End If
        End If

        ' Runs whether or not the minimum diameter option is on: with cut output chosen, the tool
        ' number must parse as Short, so text such as 2.5 is rejected with message 10.
        If Short.TryParse(MinDiameterToolNum_Text.Text, sDummy) = False And MinDiameterOutputCut_Label.Checked = True Then
            PlotModule.CallMsg(10) '書込む工具番号
            MinDiameterToolNum_Text.Focus()
            Exit Function
        End If

        If MinDiameter_Check.CheckState = System.Windows.Forms.CheckState.Checked Then
            If (dMindiameter <> 0) Or (dMinArcRadius <> 0) Then
                ' At least one of pen or cut output must be chosen. Cut output also needs a blade
                ' that is neither empty nor the str1037 resource text.
                If MinDiameterOutputCut_Label.Checked = False And MinDiameterOutputPen_Label.Checked = False Then
                    PlotModule.CallMsg(11)
                    MinDiameterOutputPen_Label.Focus()
                    Exit Function
                End If
                SetItemJogenn = My.Resources.str1037
                If (MinDiameterOutputCut_Label.Checked = True) And (MinDiameterBlade_Combo.Text = "" Or MinDiameterBlade_Combo.Text = SetItemJogenn) Then
                    PlotModule.CallMsg(12)
                    MinDiameterBlade_Combo.Focus()
                    Exit Function
                End If
            End If
        End If

        ' The range checks run only with the option on and a nonzero diameter or radius. Pen
        ' output checks press against SetMinPenPress to SetMaxPenPress, cut output against
        ' SetMinPress to SetMaxPress, and both check speed against SetMinSpeed to SetMaxSpeed. Val
        ' reads the leading number, so 120abc is tested as 120. EiTool is indexed by tool number
        ' minus one (tool 5 reads EiTool(4)), and a tool whose entry is 3 or 4 is refused for cut
        ' output.
        If MinDiameter_Check.CheckState = System.Windows.Forms.CheckState.Checked Then
            If (dMindiameter <> 0) Or (dMinArcRadius <> 0) Then
                If MinDiameterOutputCut_Label.Checked = False Then
                    '筆圧範囲チェック(ペンプロット)
                    If Val(MinDiameterPress_Text.Text) < SetMinPenPress Or Val(MinDiameterPress_Text.Text) > SetMaxPenPress Then
                        PlotModule.CallMsg(13)  '筆圧範囲エラー
                        MinDiameterPress_Text.Focus()
                        Exit Function
                    End If
                Else
                    '筆圧範囲チェック(CUT)
                    If Val(MinDiameterPress_Text.Text) < SetMinPress Or Val(MinDiameterPress_Text.Text) > SetMaxPress Then
                        PlotModule.CallMsg(14)  '筆圧範囲エラー
                        MinDiameterPress_Text.Focus()
                        Exit Function
                    End If
                End If

                '速度範囲チェック
                If Val(MinDiameterSpeed_Text.Text) < SetMinSpeed Or Val(MinDiameterSpeed_Text.Text) > SetMaxSpeed Then
                    PlotModule.CallMsg(7) '速度範囲エラー
                    MinDiameterSpeed_Text.Focus()
                    Exit Function
                End If

                '工具指定チェック
                If MinDiameterOutputCut_Label.Checked = True AndAlso (PlotModule.EiTool(Val(MinDiameterToolNum_Text.Text) - 1) = 3 OrElse PlotModule.EiTool(Val(MinDiameterToolNum_Text.Text) - 1) = 4) Then
                    PlotModule.CallMsg(10) '書込む工具番号
                    MinDiameterToolNum_Text.Focus()
                    Exit Function
                End If
            End If
        End If

        '角度の整合性チェック
        Dim sSection As String = "Config"
        ' Theta consistency is checked only when the Config section of the current plotter's cfg
        ' file, tempString\<UsePlotter>.cfg, has a non-empty Sita value.
        Dim sKeyname As String = "Sita"

        If ReadCFG(sSection, sKeyname, tempString & "\" & INIFileData.Plotter.UsePlotter & ".cfg") <> "" Then
            If SitaValCheck(sSitaNo) = False Then
                Dim joken As String = My.Resources.str1076
                MsgBox(joken)
                ' sSitaNo picks the field to focus: 1 to 7 are head 1 fields 1 to 7, 8 to 14 are
                ' head 2, and 15 to 21 are head 3. For example, 10 focuses
                ' CircleThetaCorrectSitaHead2Text3. Any other number focuses nothing, but the
                ' check still fails.
                Select Case sSitaNo
                    Case 1
                        CircleThetaCorrectSitaHead1Text1.Focus()
                    Case 2
                        CircleThetaCorrectSitaHead1Text2.Focus()
                    Case 3
                        CircleThetaCorrectSitaHead1Text3.Focus()
                    Case 4
                        CircleThetaCorrectSitaHead1Text4.Focus()
                    Case 5
                        CircleThetaCorrectSitaHead1Text5.Focus()
                    Case 6
                        CircleThetaCorrectSitaHead1Text6.Focus()
                    Case 7
                        CircleThetaCorrectSitaHead1Text7.Focus()
                    Case 8
                        CircleThetaCorrectSitaHead2Text1.Focus()
                    Case 9
                        CircleThetaCorrectSitaHead2Text2.Focus()
                    Case 10
                        CircleThetaCorrectSitaHead2Text3.Focus()
                    Case 11
                        CircleThetaCorrectSitaHead2Text4.Focus()
                    Case 12
                        CircleThetaCorrectSitaHead2Text5.Focus()
                    Case 13
                        CircleThetaCorrectSitaHead2Text6.Focus()
                    Case 14
                        CircleThetaCorrectSitaHead2Text7.Focus()
                    Case 15
                        CircleThetaCorrectSitaHead3Text1.Focus()
                    Case 16
                        CircleThetaCorrectSitaHead3Text2.Focus()
                    Case 17
                        CircleThetaCorrectSitaHead3Text3.Focus()
                    Case 18
                        CircleThetaCorrectSitaHead3Text4.Focus()
                    Case 19
                        CircleThetaCorrectSitaHead3Text5.Focus()
                    Case 20
                        CircleThetaCorrectSitaHead3Text6.Focus()
                    Case 21
                        CircleThetaCorrectSitaHead3Text7.Focus()
                End Select
                Exit Function
            End If
        End If

        '最大補正量チェック
        sSection = "Config"
        sKeyname = "MaxHosei"
        MaxHosei = tempString & "\" & INIFileData.Plotter.UsePlotter & ".cfg"

        ' The start pen press correction must lie from 0 to the cfg MaxHosei value. The check is
        ' skipped when MaxHosei reads "0" or the option is off; with MaxHosei 20, an entry of 25
        ' fails.
        strHosei = ReadCFG(sSection, sKeyname, MaxHosei)
        If strHosei <> "0" And StartPenPressCorrect_Check.Checked = True Then
            If Val(StartPenPressCorrect_Text.Text) < 0 Or CInt(StartPenPressCorrect_Text.Text) > Val(strHosei) Then
                Dim joken As String = My.Resources.str1077
                MsgBox(joken)
                StartPenPressCorrect_Text.Focus()
                Exit Function
            End If
        End If

        ' The extra cut count for circles may not be negative, and this is checked even when
        ' milling is off.
        If Val(CircleCutCountPlusCutTimes_Text.Text) < 0 Then
            Dim joken As String = My.Resources.str1281
            MsgBox(joken)
            CircleCutCountPlusCutTimes_Text.Focus()
            Exit Function
        End If

        'ミーリング
        If CFGFileData.Config.Milling = True Then
            If Val(MillingJointNum_Text.Text) > 10 OrElse Val(MillingJointNum_Text.Text) < 1 Then
                Dim joken As String = My.Resources.str1278 & vbCrLf & "範囲は1～10"  'ジョイント数値範囲エラー
                MsgBox(joken)
                MillingJointNum_Text.Focus()
                Exit Function
            End If
            If Val(MillingJointLong_Text.Text) > 500 OrElse Val(MillingJointLong_Text.Text) < 0.5 Then
                Dim joken As String = My.Resources.str1279 & vbCrLf & "範囲は0.5～500.0"  'ジョイント数値範囲エラー
                MsgBox(joken)
                MillingJointLong_Text.Focus()
                Exit Function
            End If
            If Val(MillingJointHeight_Text.Text) > 10 OrElse Val(MillingJointHeight_Text.Text) < 0.1 Then
                Dim joken As String = My.Resources.str1280 & vbCrLf & "範囲は0.1～10.0"  'ジョイント数値範囲エラー
                MsgBox(joken)
                MillingJointHeight_Text.Focus()
                Exit Function
            End If
            If Val(MillingFinishOffset_Text.Text) > 3 OrElse Val(MillingFinishOffset_Text.Text) < 0 Then
                Dim joken As String = My.Resources.str1376 & vbCrLf & "範囲は0.0～3.0"
                MsgBox(joken)
                MillingFinishOffset_Text.Focus()
                Exit Function
            End If
            If Val(MillingHatchSpace_Text.Text) > 6 OrElse Val(MillingHatchSpace_Text.Text) < 0 Then
                Dim joken As String = My.Resources.str1424 & vbCrLf & "範囲は0.0～6.0"
                MsgBox(joken)
                MillingHatchSpace_Text.Focus()
                Exit Function
            End If
        End If

        '折り曲げV溝加工 v1.2.5 変更-2020/11/24
        If Val(VCutFoldW_Text.Text) > 5 OrElse Val(VCutFoldW_Text.Text) < 0 Then
            Dim joken As String = My.Resources.str1279 & vbCrLf & "範囲は0.0～5.0"
            MsgBox(joken)
            VCutFoldW_Text.Focus()
            Exit Function
        End If

        ' This is reached only after every check passes; the V groove fold width above, 0 to 5
        ' inclusive, is tested whatever the milling setting.
        ParamCheck = True
        On Error GoTo 0

        Exit Function

ParamCheckERR:

        ' Records that a statement failed and continues with the statement after it; see the flag
        ' test in the minimum diameter block.
        flgmaxsita = True
        Resume Next

    End Function

    '***********************************************************************************
    '   モジュール名    : SetButton_Click
    '
    '   処理概要        : OKボタンが押された時(データの設定)
    '
    '   補足説明        : なし
    '
    '   戻り            : なし
    '
    '   引き数          : eventSender   : System.Object
    '                   : eventArgs     : System.EventArgs
    '
    '   変更履歴        :
    '
    '                   : 2019/05/29    ver1.0.0
    '
    '***********************************************************************************
    Private Sub SetButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OK_Button.Click

        On Error GoTo SetButtonERR

        ' In condition-name mode, an empty condition name closes the dialog with OK at once,
        ' clearing CondSetDialogLoad and skipping the save. A non-empty name skips the material
        ' and thickness checks and goes on to save.
        If testCutConditionNameModeFlag = True Then
            '追加: 2020/01/18
            If CutConditionComboBox.Text = "" Then
                CondSetDialogLoad = False
                Application.DoEvents()
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Me.Close()
                Exit Sub
            End If
        Else
            ' Outside that mode, a material and a thickness must both be chosen before the grid or
            ' data is touched.
            If ZAICombo.Text = "" Then
                MsgBox(My.Resources.str1040)  '材質が選択されていません'
                Exit Sub
            End If

            If ATUCombo.Text = "" Then
                MsgBox(My.Resources.str1041)  '板厚が選択されていません'
                Exit Sub
            End If
        End If

        Dim sDelRow As Short
        ' Rows.Count - 1 is the index of the bottom row, which is removed before the blank check;
        ' with 6 rows, index 5 goes.
        sDelRow = Conditions_DataGrid.Rows.Count - 1
        Conditions_DataGrid.Rows.RemoveAt(sDelRow)  '一番下の行を削除

        ' When CheckCutConditionBlangk returns False, AddConditionDummyLine is called and the
        ' dialog stays open without saving.
        If CheckCutConditionBlangk() = False Then
            AddConditionDummyLine()
            Exit Sub
        End If

        ' The selected condition number is published to EiCondNo before dbSave runs.
        EiCondNo = lCondNo
        dbSave()

        CondSetDialogLoad = False

        ' The machine info dialog is closed and disposed only if it is not yet disposed, so a form
        ' already disposed is left alone.
        If MachineInfoDialog.IsDisposed = False Then
            MachineInfoDialog.Close()
            MachineInfoDialog.Dispose()
        End If

        ' Layer data for the current drawing is copied from nowLayerTableData only when
        ' CheckLayerDataExists returns 0 for Eizumenid.
        If LayerDataEdit.CheckLayerDataExists(Eizumenid) = 0 Then
            LayerDataEdit.CopyLayerListData(nowLayerTableData, layerTableData(Eizumenid))
        End If

        Application.DoEvents()

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

        Exit Sub

SetButtonERR:

        ' An error in any step above shows its description and leaves the dialog open; the steps
        ' after the failing one do not run.
        MsgBox(Err.Description)

    End Sub

    '***********************************************************************************
    '   モジュール名    : SetInit
    '
    '   処理概要        : データの初期化
    '
    '   補足説明        : なし
    '
    '   戻り            : なし
    '
    '   引き数          : なし
    '
    '   変更履歴        :
    '
    '                   : 2019/05/29    ver1.0.0
    '
    '***********************************************************************************
    Private Sub SetInit()

        ' Clears only the minimum diameter, press and speed fields; the material change handler
        ' does the full reset.
        MinDiameter_Text.Text = ""
        MinDiameterPress_Text.Text = ""
        MinDiameterSpeed_Text.Text = ""

    End Sub

    '***********************************************************************************
    '   モジュール名    : zaicombo_SelectedIndexChanged
    '
    '   処理概要        : 材質コンボボックスの選択が行われたときの処理
    '
    '   補足説明        : なし
    '
    '   戻り            : なし
    '
    '   引数            : eventSender   : sender
    '                   : eventArgs     : EventArgs
    '
    '   変更履歴        :
    '
    '                   : 2019/05/29    ver1.0.0
    '
    '***********************************************************************************
    Private Sub zaicombo_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs)

        Dim i As Short
        Dim j As Short
        Dim rows As Short
        Dim atuposition As Short
        Dim atucnt As Short
        Dim zaiid As Short
        Dim atuid As Short
        Dim gyo2 As Short

        ' Nothing changes in condition-name mode, during a copy, with no selection, or when the
        ' same material text is chosen again, since ZaiText holds the last material handled.
        If testCutConditionNameModeFlag = True Then
            Exit Sub
        End If

        If fCopyCondProcess = True Then Exit Sub

        If ZAICombo.SelectedIndex = -1 Then Exit Sub

        If ZaiText = ZAICombo.Text Then Exit Sub

        ZaiText = ZAICombo.Text
        ' DispProcess is True only while the 9 columns by 100 rows of EditGrid are blanked; the
        ' grid is then disabled.
        DispProcess = True
        For j = 0 To 99
            For i = 0 To 8
                EditGrid(i, j).Value = ""
            Next
        Next
        GridFocusFlag = False

        DispProcess = False

        EditGrid.Enabled = False

        ATUCombo.Items.Clear()

        '条件内容
        MinDiameterPress_Text.Text = ""
        MinDiameterSpeed_Text.Text = ""

        '4-17.最小径・最小アール半径
        MinDiameter_Text.Text = ""
        MinArcRadius_Text.Text = ""
        '4-19.最小径工具選択
        MinDiameterToolNum_Text.Text = ""
        MinDiameterOutputPen_Label.Checked = False
        MinDiameterOutputCut_Label.Checked = False
        StartPenPressCorrect_Check.CheckState = 0
        StartPenPressCorrect_Text.Text = ""

        'θ角度設定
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

        MillingUseOut_Check.CheckState = 0
        MillingAdStEnd_Check.CheckState = 0
        MillingDrill_Check.CheckState = 0
        MillingJointSet_Check.CheckState = 0
        MillingHatching_Check.CheckState = 0
        MillingFinishCut_Check.CheckState = 0
        CircleCutCountDiameter_Text.Text = ""
        CircleCutCountPlusCutTimes_Text.Text = ""
        MillingJointNum_Text.Text = ""
        MillingJointLong_Text.Text = ""
        MillingJointHeight_Text.Text = ""
        MillingJointPause_Check.CheckState = 0
        MillingFinishOffset_Text.Text = ""
        MillingHatchSpace_Text.Text = ""
        MillingHatchType_ComboBox.SelectedIndex = -1

        '折り曲げV溝加工
        WorkThickness_Text.Text = ""
        VCutPosL_Option.Checked = False
        VCutPosR_Option.Checked = False
        VCutFoldW_Text.Text = ""
        VCutTripleCheck.Checked = False
        VCutZUncutSingle_Text.Text = ""
        VCutZUncutDouble_Text.Text = ""
        VCutFoldWSingle_Text.Text = ""

        MinDiameterBlade_Combo.SelectedIndex = -1

        ' iAtuID restarts with one element, and the material ID is taken from iZaiID at the
        ' combo's index, so iZaiID must line up with ZAICombo's items. Thickness and condition
        ' selections reset to 0.
        ReDim iAtuID(0)
        lSelZaiID = iZaiID(ZAICombo.SelectedIndex)
        lSelAtuID = 0
        lCondNo = 0

        'コピーボタン使用不可
        CopyCutCondition_Button.Enabled = False

        atuposition = 0
        ' Both loops stop one row short of Rows.Count, so the last row of grdCondSet and of grdATU
        ' is never read.
        rows = grdCondSet.Rows.Count
        atucnt = grdATU.Rows.Count
        gyo2 = 0

        ' For each condition row of the chosen material, iAtuID grows by one slot and the
        ' thickness ID is written at gyo2. gyo2 advances only when grdATU has that thickness,
        ' whose name goes into ATUCombo, which keeps iAtuID(k) aligned with combo item k. For rows
        ' with thicknesses 2 and 7, both found, iAtuID(0)=2 and iAtuID(1)=7. A thickness missing
        ' from grdATU leaves gyo2 as it is, so the next match overwrites that slot.
        For j = 0 To rows - 2
            zaiid = grdCondSet(0, j).Value
            If zaiid = lSelZaiID Then
                ReDim Preserve iAtuID(gyo2 + 1)
                atuid = grdCondSet(1, j).Value '板厚ID
                iAtuID(gyo2) = atuid
                For i = 0 To atucnt - 2
                    If atuid = grdATU(0, i).Value Then
                        ATUCombo.Items.Add(grdATU(1, i).Value)
                        gyo2 = gyo2 + 1
                    End If
                Next
            End If
        Next

        ' A final str1031 entry follows the thickness names, and focus moves to the thickness
        ' combo only when fDispForm is False.
        ATUCombo.Items.Add(My.Resources.str1031)
        If fDispForm = False Then
            ATUCombo.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Selects the cutter for a pen number. Pen 0 does nothing, and FindCutter returning -1 shows
    ''' message str1035. Otherwise the grdPEN cursor moves to column 1 of the found row, and the
    ''' blade combo is set to the item equal to that cell's value.
    ''' </summary>
    Private Sub DispCutter(ByVal plPen As Short)
        Dim plSel As Short
        Dim i As Short
        If plPen = 0 Then Exit Sub
        'ペン№から工具登録データを検索⇒工具対応グリッドカーソル移動
        plSel = FindCutter(plPen)
        If plSel = -1 Then
            MsgBox(My.Resources.str1035)
            Exit Sub
        End If
        grdPEN.CurrentCell = grdPEN.Item(1, plSel)

        '対応する工具の位置を検索
        i = 0
        ' A linear search from index 0 that expects the cell value to be among the combo's items;
        ' it stops at the first equal item.
        Do While MinDiameterBlade_Combo.Items.Item(i) <> grdPEN.CurrentCell.Value
            i = i + 1
        Loop
        MinDiameterBlade_Combo.SelectedIndex = i

    End Sub

    ''' <summary>
    ''' Lays out EditGrid's nine columns. The grid needs at least 100 rows and a
    ''' DataGridViewComboBoxColumn at index 6, because the row header loop and the CType cast depend
    ''' on them.
    ''' </summary>
    Private Sub SetGridParam()

        Dim i As Short

        DispProcess = True

        EditGrid.Enabled = False

        'スプレッドシートのパラメータ設定
        EditGrid.RowHeadersWidth = 50
        ' Widths are given in twips and converted to pixels; at 96 DPI, 1000 twips is 1000 × 96 /
        ' 1440, about 67 pixels.
        EditGrid.Columns(0).Width = VB6Compatibility.TwipsToPixelsX(1000) '圧
        EditGrid.Columns(1).Width = VB6Compatibility.TwipsToPixelsX(700)  '速
        EditGrid.Columns(2).Width = VB6Compatibility.TwipsToPixelsX(700)  '回
        EditGrid.Columns(3).Width = VB6Compatibility.TwipsToPixelsX(3500) '制御
        EditGrid.Columns(4).Width = VB6Compatibility.TwipsToPixelsX(600)  'T
        EditGrid.Columns(5).Width = VB6Compatibility.TwipsToPixelsX(600)  'Z
        EditGrid.Columns(6).Width = VB6Compatibility.TwipsToPixelsX(1800) 'R
        EditGrid.Columns(7).Width = VB6Compatibility.TwipsToPixelsX(1000) 'RPM
        EditGrid.Columns(8).Width = VB6Compatibility.TwipsToPixelsX(1000) 'Zs

        '2019/09/10追加
        EditGrid.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' All nine columns are made right aligned and unsortable, and column 3 is then switched to
        ' left alignment.
        For i = 0 To 8
            EditGrid.Columns(i).HeaderCell.Style.Alignment = DataGridViewContentAlignment.BottomCenter
            EditGrid.Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            EditGrid.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        EditGrid.Columns(3).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft

        ' Row headers are 1-based, so index 0 shows 1 and index 99 shows 100.
        For i = 0 To 99
            EditGrid.Rows(i).HeaderCell.Value = CStr(i + 1)
        Next

        EditGrid.Columns(0).HeaderCell.Value = My.Resources.str0323
        EditGrid.Columns(1).HeaderCell.Value = My.Resources.str0324
        EditGrid.Columns(2).HeaderCell.Value = My.Resources.str0329
        EditGrid.Columns(3).HeaderCell.Value = My.Resources.str0330
        EditGrid.Columns(4).HeaderCell.Value = My.Resources.str0331
        EditGrid.Columns(5).HeaderCell.Value = My.Resources.str0332
        EditGrid.Columns(6).HeaderCell.Value = My.Resources.str0333
        EditGrid.Columns(7).HeaderCell.Value = My.Resources.str0334
        EditGrid.Columns(8).HeaderCell.Value = My.Resources.str0335

        'ミーリングの列色をグレー
        If CFGFileData.Config.Milling = False Then
            EditGrid.Columns(6).HeaderCell.Style.ForeColor = System.Drawing.Color.Gray
            EditGrid.Columns(6).DefaultCellStyle.ForeColor = System.Drawing.Color.Gray
            EditGrid.Columns(7).HeaderCell.Style.ForeColor = System.Drawing.Color.Gray
            EditGrid.Columns(7).DefaultCellStyle.ForeColor = System.Drawing.Color.Gray
            EditGrid.Columns(8).HeaderCell.Style.ForeColor = System.Drawing.Color.Gray
            EditGrid.Columns(8).DefaultCellStyle.ForeColor = System.Drawing.Color.Gray
        End If

        EditGrid.Columns(3).ReadOnly = True
        EditGrid.Columns(0).ReadOnly = True
        EditGrid.Columns(1).ReadOnly = True
        EditGrid.Columns(2).ReadOnly = True
        EditGrid.Columns(4).ReadOnly = True
        EditGrid.Columns(5).ReadOnly = True
        If CFGFileData.Config.Milling = False Then
            EditGrid.Columns(6).ReadOnly = True
        End If
        EditGrid.Columns(7).ReadOnly = True
        EditGrid.Columns(8).ReadOnly = True

        ' Column 6 offers an empty entry plus str1268 and str1269; SetCondParam turns the choice
        ' into CutDir by comparing it with str1268.
        With CType(EditGrid.Columns(6), DataGridViewComboBoxColumn)
            .Items.Add(String.Empty)
            .Items.Add(My.Resources.str1268)
            .Items.Add(My.Resources.str1269)
        End With

        DispProcess = False

    End Sub

    ''' <summary>
    ''' Returns 1 unless every row from 0 to MaxJokenRows - 1 passes GyoCheck. In that case
    ''' SetCondParam copies those rows and 0 is returned.
    ''' </summary>
    Private Function CheckJoken() As Short

        'データが入力されているかのチェックを行い、入力されている最終行の次の行数を
        '返す。この関数で１００件を越えることは出来ない。
        Dim i As Short

        CheckJoken = 1

        'スプレット内での現在位置の行数と入力されていた行数の比較
        '現在位置が入力されていた行数より少ない場合
        If EditGrid.CurrentCell.RowIndex + 1 <= MaxJokenRows Then
            GoTo JumpMaxJokenRows
        End If

        '最終行のチェック
        If BottomGyoCheck(SelectedRow) = True Then
            GoTo JumpMaxJokenRows
        End If

        '条件入力チェック
        If GyoCheck(SelectedRow) = True Then
            GoTo JumpMaxJokenRows
        End If

        EditGrid.Focus()
        Exit Function

JumpMaxJokenRows:

        ' With no counted rows, message str1032 is shown and 1 returned.
        If MaxJokenRows = 0 Then
            MsgBox(My.Resources.str1032)  '条件データが入力されていません'
            Exit Function
        End If

        ' The first row failing GyoCheck stops the loop and returns 1 with focus on the grid.
        For i = 0 To MaxJokenRows - 1
            If GyoCheck(i) = False Then
                EditGrid.Focus()
                Exit Function
            End If
        Next

        SetCondParam(MaxJokenRows)

        CheckJoken = 0

    End Function

    ''' <summary>
    ''' Resets all 100 TempCondition entries, then fills them from the first SetJokenRows grid rows;
    ''' entries past SetJokenRows keep their reset values.
    ''' </summary>
    Private Sub SetCondParam(ByVal SetJokenRows As Short)

        Dim int1 As Short

        'メモリーの初期化
        For int1 = 0 To 99
            TempCondition(int1).Press = 0
            TempCondition(int1).Speed = 0
            TempCondition(int1).Number = 0
            TempCondition(int1).PenNo = 0
            TempCondition(int1).CutDown = 0
            ' With milling on, direction, rpm and Z speed reset to 0 and are later read from the
            ' grid. With milling off, existing values are kept, and a zero rpm or Z speed becomes
            ' 30000 or 10, which the row loop does not overwrite.
            If CFGFileData.Config.Milling = True Then
                TempCondition(int1).CutDir = 0
                TempCondition(int1).Rpm = 0
                TempCondition(int1).ZSpeed = 0
            Else
                If TempCondition(int1).CutDir = 0 Then TempCondition(int1).CutDir = 0
                If TempCondition(int1).Rpm = 0 Then TempCondition(int1).Rpm = 30000
                If TempCondition(int1).ZSpeed = 0 Then TempCondition(int1).ZSpeed = 10
            End If
            TempCondition(int1).VUncut = 0
            TempCondition(int1).VOffset = 0
        Next

        ' SetProcess is True only while grid values are being copied.
        SetProcess = True

        For int1 = 0 To SetJokenRows - 1
            ' Press and speed go through Val, so blank or non-numeric cells become 0; the other
            ' columns are assigned with implicit conversion under Option Strict Off.
            TempCondition(int1).Press = CSng(Val(EditGrid.Item(0, int1).Value))
            TempCondition(int1).Speed = CSng(Val(EditGrid.Item(1, int1).Value))
            TempCondition(int1).Number = EditGrid.Item(2, int1).Value
            TempCondition(int1).PenNo = EditGrid.Item(4, int1).Value
            ' Column 5 is taken only when fCutDownSet, fZPositionSet or bZDown is set; otherwise
            ' CutDown is 0.
            If fCutDownSet Or fZPositionSet Or bZDown Then
                TempCondition(int1).CutDown = EditGrid.Item(5, int1).Value
            Else
                TempCondition(int1).CutDown = 0
            End If
            If CFGFileData.Config.Milling = True Then
                ' String.Compare gives 0 when the cell equals str1268 and a nonzero value for any
                ' other entry, including the empty one.
                TempCondition(int1).CutDir = String.Compare(CStr(EditGrid.Item(6, int1).Value), My.Resources.str1268)
                TempCondition(int1).Rpm = EditGrid.Item(7, int1).Value
                TempCondition(int1).ZSpeed = EditGrid.Item(8, int1).Value
            End If
            ' Columns 9 and 10 supply VUncut and VOffset for every copied row, whatever the
            ' milling setting.
            TempCondition(int1).VUncut = EditGrid.Item(9, int1).Value
            TempCondition(int1).VOffset = EditGrid.Item(10, int1).Value
        Next

        SetProcess = False

    End Sub

End Class

' Dialog that edits the option set held in EobjSetProp: the end head position with its X/Y offset,
' a starting pressure, twelve Sita values (Sita1-6 and subSita1-6), the break and work checks, an
' extra cut count and a minimum diameter. Load copies EobjSetProp and CFGFileData.Config into the
' controls and into the SitaMax/SitaMin limit arrays. While the dialog is open, the option buttons
' keep EndPositionValue current. Command3 checks the entries, writes them to EobjSetProp and to
' Etmemory(Eizumenid), then closes; Command4 closes without writing. Each Sita text change is
' range-checked at once, and each text box pairs Enter and MouseDown handlers so its whole text is
' selected on entry.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Friend Class CutOption

    '変数宣言
    Dim EndPositionValue As Short       '終了時ヘッド位置値
    ''' <summary>
    ''' Load stores EsMyDocFolder in tempString with one trailing backslash removed.
    ''' </summary>
    Dim tempString, SitaBookmark, CondBookmark As String 'ブックマーク
    ''' <summary>
    ''' Load sets PressFlag to False when starting pressure is disabled in the config, and sets
    ''' SitaFlag to match Config.ArcTheta.
    ''' </summary>
    Dim CondFlag, SitaFlag, PressFlag As Boolean        '各情報取得済みフラグ
    ''' <summary>
    ''' Each array has 13 slots (0-12). Load fills slots 0-5 from Config.ArcThetaMax/ArcThetaMin and
    ''' copies them into 6-11, so subSitaN shares the limits of SitaN. The slot index is the same
    ''' 0-based index that checkSita and SitaValCheck use for the text boxes.
    ''' </summary>
    Dim SitaMax(12), SitaMin(12) As Single

    ''' <summary>
    ''' One flag per text box. An Enter handler sets it when the box was entered by a mouse click,
    ''' and that box's MouseDown handler clears it after selecting all the text.
    ''' </summary>
    Dim bClickAllSelectFlag_Sita1 As Boolean        'TEXTBOX全選択複合フラグ
    Dim bClickAllSelectFlag_Sita2 As Boolean
    Dim bClickAllSelectFlag_Sita3 As Boolean
    Dim bClickAllSelectFlag_Sita4 As Boolean
    Dim bClickAllSelectFlag_Sita5 As Boolean
    Dim bClickAllSelectFlag_Sita6 As Boolean
    Dim bClickAllSelectFlag_subSita1 As Boolean
    Dim bClickAllSelectFlag_subSita2 As Boolean
    Dim bClickAllSelectFlag_subSita3 As Boolean
    Dim bClickAllSelectFlag_subSita4 As Boolean
    Dim bClickAllSelectFlag_subSita5 As Boolean
    Dim bClickAllSelectFlag_subSita6 As Boolean
    Dim bClickAllSelectFlag_OffsetX As Boolean
    Dim bClickAllSelectFlag_OffsetY As Boolean
    Dim bClickAllSelectFlag_Press As Boolean
    Dim bClickAllSelectFlag_BreakText As Boolean
    Dim bClickAllSelectFlag_MinDiameter As Boolean
    Dim bClickAllSelectFlag_CutTimes As Boolean


    '---------------------------------------------------------------------------
    'チェックボックス        : 刃先チェック
    '機能                    : 刃先長さの設定サブルーチンの起動 key=41
    '                        : チェック時テキストボックスに設定値を表示
    Private Sub BreakCheck_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BreakCheck.CheckStateChanged
        ' Only a checked BreakCheck enables BreakText. The text is kept while the box is disabled,
        ' and Command3 reads it only when BreakCheck is checked.
        If BreakCheck.CheckState = CheckState.Checked Then
            BreakText.Enabled = True
        Else
            BreakText.Enabled = False
        End If
    End Sub

    '---------------------------------------------------------------------------
    'テキストボックス        : BreakText
    '機能                    : 文字全選択
    Private Sub BreakText_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BreakText.Enter

        ' Control.MouseButtons is nonzero when focus arrives through a click, so the select-all is
        ' left to the MouseDown handler for that click. Keyboard entry, such as Tab, selects the
        ' text at once.
        If Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_BreakText = True
        Else
            BreakText.SelectAll()
        End If

    End Sub
    ''' <summary>
    ''' Acts only on the first mouse press after a mouse entry. Clearing the flag lets later clicks
    ''' in the already focused box place the caret normally.
    ''' </summary>
    Private Sub BreakText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles BreakText.MouseDown

        If bClickAllSelectFlag_BreakText = True Then
            BreakText.SelectAll()
            bClickAllSelectFlag_BreakText = False
        End If

    End Sub

    '---------------------------------------------------------------------------
    'ボタンイベント          : Command3
    '機能                    : メイン情報の格納(OKボタン)
    Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
        ' OK handler. Checks run in a fixed order: Sita texts, pressure, offsets, Sita ranges,
        ' then the pressure limit. Each setting is then written to both EobjSetProp and
        ' Etmemory(Eizumenid), the break length and cut count are checked on the way, and the form
        ' closes. A failed check shows a resource message, focuses the field and leaves the dialog
        ' open.
        Dim Errflag As Boolean
        Dim i As Short
        Dim PressValue As Integer
        Dim tmp As Single
        Dim tempvar As String
        Dim SitaCheck(12) As String
        Dim ParseResult As Boolean


        ' Only the handler below sets Errflag, for error 13 (type mismatch), and it resumes at the
        ' statement after the failing conversion. Each conversion is followed by an Errflag test,
        ' so the failure is reported against that field. Once set, Errflag stays True for the rest
        ' of the click.
        On Error GoTo CutOptionCommand2Error
        SitaCheck(0) = Sita1.Text
        SitaCheck(1) = Sita2.Text
        SitaCheck(2) = Sita3.Text
        SitaCheck(3) = Sita4.Text
        SitaCheck(4) = Sita5.Text
        SitaCheck(5) = Sita6.Text
        SitaCheck(6) = subSita1.Text
        SitaCheck(7) = subSita2.Text
        SitaCheck(8) = subSita3.Text
        SitaCheck(9) = subSita4.Text
        SitaCheck(10) = subSita5.Text
        SitaCheck(11) = subSita6.Text
        Errflag = False
        ' Slots 0-5 map to Sita1-Sita6 and 6-11 to subSita1-subSita6. The Select Case below is
        ' 0-based, unlike the 1-based one used after SitaValCheck.
        For i = 0 To 11
            tmp = Val(SitaCheck(i))
            ' When a conversion in this pass has raised error 13, the message and the focus go to
            ' the box just converted.
            If Errflag = True Then
                tempvar = My.Resources.str1073
                MsgBox(tempvar)
                Select Case i
                    Case 0
                        Sita1.Focus()
                    Case 1
                        Sita2.Focus()
                    Case 2
                        Sita3.Focus()
                    Case 3
                        Sita4.Focus()
                    Case 4
                        Sita5.Focus()
                    Case 5
                        Sita6.Focus()
                    Case 6
                        subSita1.Focus()
                    Case 7
                        subSita2.Focus()
                    Case 8
                        subSita3.Focus()
                    Case 9
                        subSita4.Focus()
                    Case 10
                        subSita5.Focus()
                    Case 11
                        subSita6.Focus()
                End Select
                Exit Sub
            End If
        Next i
        ' Overwrites the loop counter i with the pressure converted to Short. A value outside the
        ' Short range raises an overflow rather than error 13, so it ends in the handler's generic
        ' message. Below, i is passed ByRef to SitaValCheck, which replaces it.
        i = CShort(Val(Press.Text))
        If Errflag = True Then
            tempvar = My.Resources.str1074
            MsgBox(tempvar)
            Press.Focus()
            Exit Sub
        End If
        ' Both offsets share message str1075; only the box whose conversion failed gets focus.
        tmp = Val(OffsetX.Text)
        If Errflag = True Then
            tempvar = My.Resources.str1075
            MsgBox(tempvar)
            OffsetX.Focus()
            Exit Sub
        End If
        tmp = Val(OffsetY.Text)
        If Errflag = True Then
            tempvar = My.Resources.str1075
            MsgBox(tempvar)
            OffsetY.Focus()
            Exit Sub
        End If
        ' The range check runs only when Config.ArcTheta is on. SitaValCheck writes the 1-based
        ' number of the first out-of-range box into i. For example, subSita2 (slot 7) gives 8, so
        ' cases 1-12 focus Sita1 through subSita6.
        If CFGFileData.Config.ArcTheta = True Then
            If SitaValCheck(i) = False Then
                tempvar = My.Resources.str1076
                MsgBox(tempvar)
                Select Case i
                    Case 1
                        Sita1.Focus()
                    Case 2
                        Sita2.Focus()
                    Case 3
                        Sita3.Focus()
                    Case 4
                        Sita4.Focus()
                    Case 5
                        Sita5.Focus()
                    Case 6
                        Sita6.Focus()
                    Case 7
                        subSita1.Focus()
                    Case 8
                        subSita2.Focus()
                    Case 9
                        subSita3.Focus()
                    Case 10
                        subSita4.Focus()
                    Case 11
                        subSita5.Focus()
                    Case 12
                        subSita6.Focus()
                End Select
                Exit Sub
            End If
        End If
        ' A StartingPressureMax of 0 turns this test off. Otherwise, with Option1 on, Press must
        ' parse as a whole number from 0 to the maximum inclusive. With a maximum of 50, the entry
        ' 50 passes while 51, -1 or 2.5 fail.
        tempvar = CStr(CFGFileData.Config.StartingPressureMax)
        If tempvar <> "0" And Option1.Checked Then
            ParseResult = Integer.TryParse(Press.Text, PressValue)
            If (ParseResult = False) Or (PressValue < 0) Or (PressValue > CShort(tempvar)) Then
                tempvar = My.Resources.str1077
                MsgBox(tempvar)
                Press.Focus()
                Exit Sub
            End If
        End If
        ' EfStartPress follows Option1 alone, whatever the Press text holds.
        If Option1.Checked Then
            EfStartPress = True
        Else
            EfStartPress = False
        End If

        ' An empty Press, or Option2 selected, stores 0 as the start pressure in both places. Only
        ' Option1 with text stores the typed value.
        If Press.Text = "" Then
            EobjSetProp.StPress = 0
            Etmemory(Eizumenid).StartPress = 0
        Else

            If Option1.Checked Then
                EobjSetProp.StPress = CShort(Press.Text)
                Etmemory(Eizumenid).StartPress = CShort(Press.Text)
            Else
                EobjSetProp.StPress = 0
                Etmemory(Eizumenid).StartPress = 0
            End If
        End If

        ' Empty offset text stores 0. Otherwise Val takes the leading number, so "12.5mm" gives
        ' 12.5 and text with no leading number gives 0.
        If OffsetX.Text = "" Then
            EobjSetProp.Endx = 0
            Etmemory(Eizumenid).EndOffsetX = EobjSetProp.Endx
        Else
            ' Etmemory gets the same Val result that EobjSetProp.Endx just received.
            EobjSetProp.Endx = CSng(Val(OffsetX.Text))
            Etmemory(Eizumenid).EndOffsetX = CSng(Val(OffsetX.Text))
        End If
        If OffsetY.Text = "" Then
            EobjSetProp.Endy = 0
            Etmemory(Eizumenid).EndOffsetY = EobjSetProp.Endy
        Else
            EobjSetProp.Endy = CSng(Val(OffsetY.Text))
            Etmemory(Eizumenid).EndOffsetY = CSng(Val(OffsetY.Text))
        End If
        ' The option button handlers kept EndPositionValue current, so the last checked button
        ' decides the stored end position.
        EobjSetProp.EndID = EndPositionValue
        Etmemory(Eizumenid).EndPosID = EndPositionValue

        ' With ArcTheta off, all twelve Deg values are zeroed and Sita is False, whatever the
        ' boxes hold. In neither branch does this method write the Deg values to Etmemory.
        If CFGFileData.Config.ArcTheta = False Then
            '入力補正項目がない機械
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
            EobjSetProp.Sita = False
        Else
            EobjSetProp.Deg1 = CSng(Val(Sita1.Text))
            EobjSetProp.Deg2 = CSng(Val(Sita2.Text))
            EobjSetProp.Deg3 = CSng(Val(Sita3.Text))
            EobjSetProp.Deg4 = CSng(Val(Sita4.Text))
            EobjSetProp.Deg5 = CSng(Val(Sita5.Text))
            EobjSetProp.Deg6 = CSng(Val(Sita6.Text))
            EobjSetProp.subDeg1 = CSng(Val(subSita1.Text))
            EobjSetProp.subDeg2 = CSng(Val(subSita2.Text))
            EobjSetProp.subDeg3 = CSng(Val(subSita3.Text))
            EobjSetProp.subDeg4 = CSng(Val(subSita4.Text))
            EobjSetProp.subDeg5 = CSng(Val(subSita5.Text))
            EobjSetProp.subDeg6 = CSng(Val(subSita6.Text))
            EobjSetProp.Sita = True
        End If

        ' The Work flag follows WorkCheck in both EobjSetProp and Etmemory.
        If WorkCheck.CheckState = CheckState.Checked Then
            EobjSetProp.Work = True
            Etmemory(Eizumenid).Work = True
        Else
            EobjSetProp.Work = False
            Etmemory(Eizumenid).Work = False
        End If
        ' When checked, OreLen comes from BreakText and a negative length is rejected. By this
        ' point the earlier settings are already in EobjSetProp and Etmemory, and OreCh is already
        ' True. Closing the dialog after this message therefore leaves them as written.
        If BreakCheck.CheckState = CheckState.Checked Then
            EobjSetProp.OreCh = True
            EobjSetProp.OreLen = CSng(Val(BreakText.Text))
            If Errflag = True Then
                tempvar = My.Resources.str1078
                MsgBox(tempvar)
                BreakText.Focus()
                Exit Sub
            End If
            If EobjSetProp.OreLen < 0 Then
                tempvar = My.Resources.str1078
                MsgBox(tempvar)
                BreakText.Focus()
                Exit Sub
            End If

            Etmemory(Eizumenid).BreakCheck = True
        Else
            ' Unchecked clears OreCh and zeroes OreLen, so a stale length is not kept.
            EobjSetProp.OreCh = False
            EobjSetProp.OreLen = 0
            Etmemory(Eizumenid).BreakCheck = False
        End If
        ' CByte raises error 13 for non-numeric text such as "abc". The Errflag test then focuses
        ' CutTimes and selects its text, with no message. A number above 255 raises an overflow
        ' instead, which ends in the handler's Err.Description message.
        EobjSetProp.PlusCutTimes = CByte(CutTimes.Text)
        If Errflag = True Then
            CutTimes.Focus()
            CutTimes.SelectAll()
            Exit Sub
        End If
        ' The count reaches Etmemory only after it passed the conversion above.
        Etmemory(Eizumenid).PlusCutTimes = EobjSetProp.PlusCutTimes

        ' If focus left MinDiameter before OK, its Leave handler has already clamped the text to
        ' zero or more and formatted it with one decimal.
        EobjSetProp.MinimumDiameter = CSng(Val(MinDiameter.Text) * 10 / 10)    'R1の時の直径
        ' Etmemory receives the same value just stored in EobjSetProp.
        Etmemory(Eizumenid).MinimumDiameter = EobjSetProp.MinimumDiameter
        ' Turns the handler off so that an error while closing is not taken for an input error.
        On Error GoTo 0
        ' Closing a modal dialog only hides it, so the same instance is reused. Load runs only on
        ' the first show, so the controls are filled from EobjSetProp only then. (Under Mono a
        ' modal dialog ended by Hide leaves the main window disabled.)
        Me.Close()
        ' Stops before the handler label on the successful path.
        Exit Sub
CutOptionCommand2Error:
        ' Error 13 marks a failed conversion: Errflag is raised and execution resumes at the next
        ' statement, whose Errflag test reports the field. Any other error shows its description
        ' and ends the click with the dialog still open.
        If Err.Number = 13 Then
            Errflag = True
            Resume Next
        End If
        MsgBox(Err.Description)

    End Sub


    '---------------------------------------------------------------------------
    'ボタンイベント          : Command4
    '機能                    : ウィンドウを隠す(ｷｬﾝｾﾙﾎﾞﾀﾝ)
    Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
        ' Cancel closes without touching EobjSetProp, Etmemory or EfStartPress.
        Me.Close()
    End Sub

    '---------------------------------------------------------------------------
    'テキストボックス        : CutTimes
    '機能                    : 文字全選択
    Private Sub CutTimes_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CutTimes.Enter

        ' Same entry rule as BreakText: a mouse entry defers the select-all to MouseDown.
        If Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_CutTimes = True
        Else
            CutTimes.SelectAll()
        End If

    End Sub
    ''' <summary>
    ''' Selects all only on the press that caused the entry, then clears the flag.
    ''' </summary>
    Private Sub CutTimes_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles CutTimes.MouseDown

        If bClickAllSelectFlag_CutTimes = True Then
            CutTimes.SelectAll()
            bClickAllSelectFlag_CutTimes = False
        End If

    End Sub

    '---------------------------------------------------------------------------
    'フォームロードイベント  : CutOption
    '機能                    : 初期ロードイベント
    Private Sub CutOption_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Fills the controls from EobjSetProp and CFGFileData.Config. The Sita limit arrays are
        ' filled before the Sita texts are assigned, because each assignment raises TextChanged
        ' and runs checkSita against those limits. If the arrays were still zero, any nonzero
        ' stored value would trigger a range message.
        Dim i As Short
        Dim ch As String
        Dim SitaString(10) As String
        ' Any error while loading resumes at the next statement, so a failed step leaves that
        ' control as the designer set it and the rest of loading still runs.
        On Error GoTo CutOptionLoadError

        '各ラベル表示-----------------------------------------------------
        Me.Text = My.Resources.str0400
        Me.Frame4.Text = My.Resources.str0401
        Me.Frame1.Text = My.Resources.str0300
        Me.Option3.Text = My.Resources.str0302
        Me.Option4.Text = My.Resources.str0303
        Me.Option5.Text = My.Resources.str0301
        Me.Option6.Text = My.Resources.str0304
        Me.Option7.Text = My.Resources.str0305
        Me.Option8.Text = My.Resources.str0306
        Me.BreakCheck.Text = My.Resources.str0402
        Me.WorkCheck.Text = My.Resources.str0403
        Me.Frame6.Text = My.Resources.str0404
        Me.Label14.Text = My.Resources.str0368
        Me.Label15.Text = My.Resources.str0405
        Me.Label16.Text = My.Resources.str0395
        Me.Frame2.Text = My.Resources.str0406
        Me.Option1.Text = My.Resources.str0407
        Me.Option2.Text = My.Resources.str0408
        Me.Label12.Text = My.Resources.str0409
        Me.Command4.Text = My.Resources.str0307
        Me.HeadName1.Text = My.Resources.str1231
        Me.HeadName2.Text = My.Resources.str1232
        'フォームを画面中央に配置する--------------------------------
        SetBounds((System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2, (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2, 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)

        ' Keeps the document folder without its last character when that character is a backslash;
        ' only one backslash is removed.
        tempString = EsMyDocFolder
        If Microsoft.VisualBasic.Right(tempString, 1) = "\" Then
            tempString = Microsoft.VisualBasic.Left(tempString, Len(tempString) - 1)
        End If

        '終了時ヘッド位置-----------------------------------------------
        Select Case EobjSetProp.EndID
            ' Codes map to the buttons out of visual order: 0 Option5, 1 Option3, 2 Option4, 3
            ' Option6, 4 Option7, 5 Option8. These match the values their CheckedChanged handlers
            ' set, and checking a button also runs its handler, which writes the same value.
            Case 0
                Option5.Checked = True
                EndPositionValue = 0
            Case 1
                Option3.Checked = True
                EndPositionValue = 1
            Case 2
                Option4.Checked = True
                EndPositionValue = 2
            Case 3
                Option6.Checked = True
                EndPositionValue = 3
            Case 4
                Option7.Checked = True
                EndPositionValue = 4
            Case 5
                Option8.Checked = True
                EndPositionValue = 5
            ' An unknown code falls back to code 4 and writes offsets of 100 into EobjSetProp
            ' itself. That default therefore stays in EobjSetProp even if the dialog is cancelled.
            Case Else
                Option7.Checked = True
                EndPositionValue = 4
                EobjSetProp.Endx = 100
                EobjSetProp.Endy = 100
        End Select
        ' Offsets are shown after the Select so that the 100/100 fallback appears in the boxes.
        OffsetX.Text = CStr(EobjSetProp.Endx)
        OffsetY.Text = CStr(EobjSetProp.Endy)

        '開始時刃先圧力補正-----------------------------------------------
        Press.Text = CStr(EobjSetProp.StPress)

        ' With starting pressure disabled in the config, Option2 is forced and both Option1 and
        ' Press are disabled, so Command3 stores 0. Otherwise a stored nonzero pressure preselects
        ' Option1.
        If CFGFileData.Config.StartingPressure = False Then
            PressFlag = False
            Option1.Enabled = False
            Option2.Checked = True
            Press.Enabled = False
        Else
            Option1.Enabled = True
            Press.Enabled = True
            If EobjSetProp.StPress <> 0 Then
                Option1.Checked = True
                EfStartPress = True
            Else
                Option2.Checked = True
                EfStartPress = False
            End If
        End If

        '円θ補正の設定-------------------------------------------------
        For i = 0 To 5
            ch = Str(i + 1)
            ' Slots 0-5 take the config limits and 6-11 copy them. For example, ArcThetaMax(2)
            ' bounds both Sita3 and subSita3.
            SitaMax(i) = CFGFileData.Config.ArcThetaMax(i)
            SitaMin(i) = CFGFileData.Config.ArcThetaMin(i)
            SitaMax(i + 6) = SitaMax(i)
            SitaMin(i + 6) = SitaMin(i)
        Next i

        '円θ補正--------------------------------------------------------
        Sita1.Text = CStr(EobjSetProp.Deg1)
        ' Each assignment fires that box's TextChanged handler and so checkSita. A stored value
        ' outside the current config limits therefore shows the range message during loading.
        Sita2.Text = CStr(EobjSetProp.Deg2)
        Sita3.Text = CStr(EobjSetProp.Deg3)
        Sita4.Text = CStr(EobjSetProp.Deg4)
        Sita5.Text = CStr(EobjSetProp.Deg5)
        Sita6.Text = CStr(EobjSetProp.Deg6)
        subSita1.Text = CStr(EobjSetProp.subDeg1)
        subSita2.Text = CStr(EobjSetProp.subDeg2)
        subSita3.Text = CStr(EobjSetProp.subDeg3)
        subSita4.Text = CStr(EobjSetProp.subDeg4)
        subSita5.Text = CStr(EobjSetProp.subDeg5)
        subSita6.Text = CStr(EobjSetProp.subDeg6)
        ' With ArcTheta off, all twelve boxes are disabled but still show the stored values. With
        ' it on, the head captions set from resources above are replaced by the names of tool
        ' units 1 and 2.
        If CFGFileData.Config.ArcTheta = False Then
            SitaFlag = False
            Sita1.Enabled = False
            Sita2.Enabled = False
            Sita3.Enabled = False
            Sita4.Enabled = False
            Sita5.Enabled = False
            Sita6.Enabled = False
            subSita1.Enabled = False
            subSita2.Enabled = False
            subSita3.Enabled = False
            subSita4.Enabled = False
            subSita5.Enabled = False
            subSita6.Enabled = False
        Else
            HeadName1.Text = CStr(CFGFileData.Tool.UnitData(1).Name)
            HeadName2.Text = CStr(CFGFileData.Tool.UnitData(2).Name)
            SitaFlag = True
        End If

        ' MinDiameter shows the stored value as CStr gives it; the one-decimal format appears only
        ' after its Leave handler runs.
        MinDiameter.Text = CStr(EobjSetProp.MinimumDiameter)
        CutTimes.Text = CStr(EobjSetProp.PlusCutTimes)

        'テキストボックス全選択複合フラグの初期設定
        bClickAllSelectFlag_Sita1 = False
        bClickAllSelectFlag_Sita2 = False
        bClickAllSelectFlag_Sita3 = False
        bClickAllSelectFlag_Sita4 = False
        bClickAllSelectFlag_Sita5 = False
        bClickAllSelectFlag_Sita6 = False
        bClickAllSelectFlag_subSita1 = False
        bClickAllSelectFlag_subSita2 = False
        bClickAllSelectFlag_subSita3 = False
        bClickAllSelectFlag_subSita4 = False
        bClickAllSelectFlag_subSita5 = False
        bClickAllSelectFlag_subSita6 = False
        bClickAllSelectFlag_OffsetX = False
        bClickAllSelectFlag_OffsetY = False
        bClickAllSelectFlag_Press = False
        bClickAllSelectFlag_BreakText = False
        bClickAllSelectFlag_MinDiameter = False
        bClickAllSelectFlag_CutTimes = False
        ' Return ends the handler here, so the label below is reached only through an error.
        Return

CutOptionLoadError:
        Resume Next
        MsgBox(My.Resources.str1229, MsgBoxStyle.Critical)
        Resume Next

    End Sub

    '---------------------------------------------------------------------------
    'テキストボックス        : MinDiameter
    '機能                    : 文字全選択
    Private Sub MinDiameter_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MinDiameter.Enter

        ' Mouse entry sets the flag; keyboard entry selects the text immediately.
        If Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_MinDiameter = True
        Else
            MinDiameter.SelectAll()
        End If

    End Sub

    ''' <summary>
    ''' Consumes the flag set by a mouse entry, so only that first press selects all.
    ''' </summary>
    Private Sub MinDiameter_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MinDiameter.MouseDown

        If bClickAllSelectFlag_MinDiameter = True Then
            MinDiameter.SelectAll()
            bClickAllSelectFlag_MinDiameter = False
        End If

    End Sub

    ''' <summary>
    ''' Normalizes the text when focus leaves. Blank, non-numeric or negative input becomes 0, and
    ''' the result gets at least one integer digit and exactly one decimal: 12.34 becomes 12.3, 7
    ''' becomes 7.0 and -5 becomes 0.0. Command3 then reads this formatted text.
    ''' </summary>
    Private Sub MinDiameter_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MinDiameter.Leave
        Dim MinDiameter_val As Single

        'MinDiameterが空白だったら0にする
        If MinDiameter.Text = "" Then
            MinDiameter_val = 0
        Else
            MinDiameter_val = CSng(Val(MinDiameter.Text))
        End If

        'MinDiameterが負だったら0にする
        If MinDiameter_val < 0 Then
            MinDiameter_val = 0
        End If

        MinDiameter.Text = VB6.Format(MinDiameter_val, "###0.0")

    End Sub

    '---------------------------------------------------------------------------
    'テキストボックス        : OffsetX
    '機能                    : 文字全選択
    Private Sub OffsetX_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OffsetX.Enter

        ' Mouse entry hands the select-all to OffsetX_MouseDown; Tab entry selects at once.
        If Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_OffsetX = True
        Else
            OffsetX.SelectAll()
        End If

    End Sub


    ''' <summary>
    ''' Clears the flag after one use so later clicks position the caret.
    ''' </summary>
    Private Sub OffsetX_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OffsetX.MouseDown

        If bClickAllSelectFlag_OffsetX = True Then
            OffsetX.SelectAll()
            bClickAllSelectFlag_OffsetX = False
        End If

    End Sub

    '---------------------------------------------------------------------------
    'テキストボックス        : OffsetY
    '機能                    : 文字全選択
    Private Sub OffsetY_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OffsetY.Enter

        ' Same entry rule as OffsetX, applied to OffsetY.
        If Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_OffsetY = True
        Else
            OffsetY.SelectAll()
        End If

    End Sub


    ''' <summary>
    ''' Clears the flag after one use so later clicks position the caret.
    ''' </summary>
    Private Sub OffsetY_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles OffsetY.MouseDown

        If bClickAllSelectFlag_OffsetY = True Then
            OffsetY.SelectAll()
            bClickAllSelectFlag_OffsetY = False
        End If

    End Sub

    '---------------------------------------------------------------------------
    'オプションボタン        : option3, option4, option5,option6,option7,option8
    '機能                    : ヘッドの位置を返す
    Private Sub option3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option3.CheckedChanged
        ' Only the button becoming checked writes EndPositionValue; the event raised for the
        ' button being unchecked is ignored. eventSender.Checked is resolved at run time, which
        ' Option Strict Off allows.
        If eventSender.Checked Then
            EndPositionValue = 1
        End If
    End Sub


    '---------------------------------------------------------------------------
    'オプションボタン        : option3, option4, option5,option6,option7,option8
    '機能                    : ヘッドの位置を返す
    Private Sub Option4_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option4.CheckedChanged
        ' Option4 stands for end position code 2.
        If eventSender.Checked Then
            EndPositionValue = 2
        End If
    End Sub


    '---------------------------------------------------------------------------
    'オプションボタン        : option3, option4, option5,option6,option7,option8
    '機能                    : ヘッドの位置を返す
    Private Sub Option5_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option5.CheckedChanged
        ' Option5 stands for code 0, the value Load maps from EndID 0.
        If eventSender.Checked Then
            EndPositionValue = 0
        End If
    End Sub


    '---------------------------------------------------------------------------
    'オプションボタン        : option3, option4, option5,option6,option7,option8
    '機能                    : ヘッドの位置を返す
    Private Sub Option6_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option6.CheckedChanged
        ' Option6 stands for code 3.
        If eventSender.Checked Then
            EndPositionValue = 3
        End If
    End Sub


    '---------------------------------------------------------------------------
    'オプションボタン        : option3, option4, option5,option6,option7,option8
    '機能                    : ヘッドの位置を返す
    Private Sub Option7_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option7.CheckedChanged
        ' Option7 stands for code 4, the code Load also uses for an unknown EndID.
        If eventSender.Checked Then
            EndPositionValue = 4
        End If
    End Sub


    '---------------------------------------------------------------------------
    'オプションボタン        : option3, option4, option5,option6,option7,option8
    '機能                    : ヘッドの位置を返す
    Private Sub Option8_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Option8.CheckedChanged
        ' Option8 stands for code 5, the highest code Load recognizes.
        If eventSender.Checked Then
            EndPositionValue = 5
        End If
    End Sub


    '---------------------------------------------------------------------------
    'テキストボックス        : Press
    '機能                    : 文字全選択
    Private Sub Press_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Press.Enter

        ' Mouse entry sets the Press flag; keyboard entry selects the text immediately.
        If Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_Press = True
        Else
            Press.SelectAll()
        End If

    End Sub
    ''' <summary>
    ''' Selects all on the press that caused the entry, then clears the flag.
    ''' </summary>
    Private Sub Press_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Press.MouseDown

        If bClickAllSelectFlag_Press = True Then
            Press.SelectAll()
            bClickAllSelectFlag_Press = False
        End If

    End Sub
    ''' <summary>
    ''' Validates one Sita box, given by its 0-based slot i (0-5 for Sita1-6, 6-11 for subSita1-6),
    ''' against SitaMax(i) and SitaMin(i) inclusive. On failure it shows str1073 with the allowed
    ''' range, focuses the box and selects its whole text. It does not change i even though i is
    ''' ByRef.
    ''' </summary>
    Private Sub checkSita(ByRef i As Short)
        Dim tempvar As String
        Dim SitaCheck(12) As Single
        ' All twelve texts are read although only slot i is tested. Val takes the leading number,
        ' so a lone "-" or an empty box counts as 0.
        SitaCheck(0) = Val(Sita1.Text)
        SitaCheck(1) = Val(Sita2.Text)
        SitaCheck(2) = Val(Sita3.Text)
        SitaCheck(3) = Val(Sita4.Text)
        SitaCheck(4) = Val(Sita5.Text)
        SitaCheck(5) = Val(Sita6.Text)
        SitaCheck(6) = Val(subSita1.Text)
        SitaCheck(7) = Val(subSita2.Text)
        SitaCheck(8) = Val(subSita3.Text)
        SitaCheck(9) = Val(subSita4.Text)
        SitaCheck(10) = Val(subSita5.Text)
        SitaCheck(11) = Val(subSita6.Text)

        ' This runs on every TextChanged, so the message appears as soon as a keystroke puts the
        ' value outside the range. With limits -5 to 5, typing 12 passes at "1" and fails at "12".
        If SitaCheck(i) > SitaMax(i) Or SitaCheck(i) < SitaMin(i) Then
            ' Str puts a leading space before non-negative numbers, so a limit of 5 appears as "
            ' 5" in the message.
            tempvar = My.Resources.str1073 & vbCrLf & "範囲は" & Str(SitaMin(i)) & "～" & Str(SitaMax(i))
            MsgBox(tempvar)

            Select Case i
                Case 0
                    Sita1.Focus()
                    Sita1.SelectionStart = 0
                    Sita1.SelectionLength = Len(Sita1.Text)
                Case 1
                    Sita2.Focus()
                    Sita2.SelectionStart = 0
                    Sita2.SelectionLength = Len(Sita2.Text)
                Case 2
                    Sita3.Focus()
                    Sita3.SelectionStart = 0
                    Sita3.SelectionLength = Len(Sita3.Text)
                Case 3
                    Sita4.Focus()
                    Sita4.SelectionStart = 0
                    Sita4.SelectionLength = Len(Sita4.Text)
                Case 4
                    Sita5.Focus()
                    Sita5.SelectionStart = 0
                    Sita5.SelectionLength = Len(Sita5.Text)
                Case 5
                    Sita6.Focus()
                    Sita6.SelectionStart = 0
                    Sita6.SelectionLength = Len(Sita6.Text)
                Case 6
                    subSita1.Focus()
                    subSita1.SelectionStart = 0
                    subSita1.SelectionLength = Len(subSita1.Text)
                Case 7
                    subSita2.Focus()
                    subSita2.SelectionStart = 0
                    subSita2.SelectionLength = Len(subSita2.Text)
                Case 8
                    subSita3.Focus()
                    subSita3.SelectionStart = 0
                    subSita3.SelectionLength = Len(subSita3.Text)
                Case 9
                    subSita4.Focus()
                    subSita4.SelectionStart = 0
                    subSita4.SelectionLength = Len(subSita4.Text)
                Case 10
                    subSita5.Focus()
                    subSita5.SelectionStart = 0
                    subSita5.SelectionLength = Len(subSita5.Text)
                Case 11
                    subSita6.Focus()
                    subSita6.SelectionStart = 0
                    subSita6.SelectionLength = Len(subSita6.Text)

            End Select
            Exit Sub
        End If

    End Sub

    '---------------------------------------------------------------------------
    'テキストボックス        : Sita1
    '機能                    : 最大値最少値をチェック
    Private Sub Sita1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Sita1.TextChanged
        ' Each TextChanged handler passes its box's fixed slot to checkSita, from 0 for Sita1 up
        ' to 11 for subSita6.
        Dim i As Short
        i = 0
        Call checkSita(i)
    End Sub


    '---------------------------------------------------------------------------
    'テキストボックス        : Sita1
    '機能                    : 文字全選択
    Private Sub Sita1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Sita1.Enter

        ' Mouse entry defers the select-all to Sita1_MouseDown.
        If Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_Sita1 = True
        Else
            Sita1.SelectAll()
        End If

    End Sub
    ''' <summary>
    ''' Selects all once after a mouse entry, then clears the flag.
    ''' </summary>
    Private Sub Sita1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Sita1.MouseDown

        If bClickAllSelectFlag_Sita1 = True Then
            Sita1.SelectAll()
            bClickAllSelectFlag_Sita1 = False
        End If

    End Sub

    '---------------------------------------------------------------------------
    'テキストボックス        : Sita2
    '機能                    : 最大値最少値をチェック
    Private Sub Sita2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Sita2.TextChanged
        ' Slot 1 checks Sita2 against SitaMax(1) and SitaMin(1).
        Dim i As Short
        i = 1
        Call checkSita(i)
    End Sub


    '---------------------------------------------------------------------------
    'テキストボックス        : Sita2
    '機能                    : 文字全選択
    Private Sub Sita2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Sita2.Enter

        ' Mouse entry defers the select-all to Sita2_MouseDown.
        If Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_Sita2 = True
        Else
            Sita2.SelectAll()
        End If

    End Sub

    Private Sub Sita2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Sita2.MouseDown

        If bClickAllSelectFlag_Sita2 = True Then
            Sita2.SelectAll()
            bClickAllSelectFlag_Sita2 = False
        End If

    End Sub

    '---------------------------------------------------------------------------
    'テキストボックス        : Sita3
    '機能                    : 最大値最少値をチェック
    Private Sub Sita3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Sita3.TextChanged
        ' Slot 2 checks Sita3 against the limits taken from ArcThetaMax(2) and ArcThetaMin(2).
        Dim i As Short
        i = 2
        Call checkSita(i)
    End Sub


    '---------------------------------------------------------------------------
    'テキストボックス        : Sita3
    '機能                    : 文字全選択
    Private Sub Sita3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Sita3.Enter

        If Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_Sita3 = True
        Else
            Sita3.SelectAll()
        End If

    End Sub

    Private Sub Sita3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Sita3.MouseDown

        If bClickAllSelectFlag_Sita3 = True Then
            Sita3.SelectAll()
            bClickAllSelectFlag_Sita3 = False
        End If

    End Sub

    '---------------------------------------------------------------------------
    'テキストボックス        : Sita4
    '機能                    : 最大値最少値をチェック
    Private Sub Sita4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Sita4.TextChanged
        ' Slot 3 checks Sita4.
        Dim i As Short
        i = 3
        Call checkSita(i)
    End Sub


    '---------------------------------------------------------------------------
    'テキストボックス        : Sita4
    '機能                    : 文字全選択
    Private Sub Sita4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Sita4.Enter

        If Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_Sita4 = True
        Else
            Sita4.SelectAll()
        End If

    End Sub

    Private Sub Sita4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Sita4.MouseDown

        If bClickAllSelectFlag_Sita4 = True Then
            Sita4.SelectAll()
            bClickAllSelectFlag_Sita4 = False
        End If

    End Sub

    '---------------------------------------------------------------------------
    'テキストボックス        : Sita5
    '機能                    : 最大値最少値をチェック
    Private Sub Sita5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Sita5.TextChanged
        ' Slot 4 checks Sita5.
        Dim i As Short
        i = 4
        Call checkSita(i)
    End Sub


    '---------------------------------------------------------------------------
    'テキストボックス        : Sita5
    '機能                    : 文字全選択
    Private Sub Sita5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Sita5.Enter

        If Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_Sita5 = True
        Else
            Sita5.SelectAll()
        End If

    End Sub

    Private Sub Sita5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Sita5.MouseDown

        If bClickAllSelectFlag_Sita5 = True Then
            Sita5.SelectAll()
            bClickAllSelectFlag_Sita5 = False
        End If

    End Sub

    '---------------------------------------------------------------------------
    'テキストボックス        : Sita6
    '機能                    : 最大値最少値をチェック
    Private Sub Sita6_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Sita6.TextChanged
        ' Slot 5 checks Sita6, the last slot filled straight from the config.
        Dim i As Short
        i = 5
        Call checkSita(i)
    End Sub


    '---------------------------------------------------------------------------
    'テキストボックス        : Sita6
    '機能                    : 文字全選択
    Private Sub Sita6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Sita6.Enter

        If Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_Sita6 = True
        Else
            Sita6.SelectAll()
        End If

    End Sub

    Private Sub Sita6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Sita6.MouseDown

        If bClickAllSelectFlag_Sita6 = True Then
            Sita6.SelectAll()
            bClickAllSelectFlag_Sita6 = False
        End If

    End Sub

    '---------------------------------------------------------------------------
    'テキストボックス        : subSita1
    '機能                    : 最大値最少値をチェック
    Private Sub subSita1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles subSita1.TextChanged
        ' Slot 6 checks subSita1 against the copy of Sita1's limits.
        Dim i As Short
        i = 6
        Call checkSita(i)
    End Sub


    '---------------------------------------------------------------------------
    'テキストボックス        : subSita1
    '機能                    : 文字全選択
    Private Sub subSita1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles subSita1.Enter

        If Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_subSita1 = True
        Else
            subSita1.SelectAll()
        End If

    End Sub

    Private Sub subSita1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles subSita1.MouseDown

        If bClickAllSelectFlag_subSita1 = True Then
            subSita1.SelectAll()
            bClickAllSelectFlag_subSita1 = False
        End If

    End Sub

    '---------------------------------------------------------------------------
    'テキストボックス        : subSita2
    '機能                    : 最大値最少値をチェック
    Private Sub subSita2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles subSita2.TextChanged
        ' Slot 7 checks subSita2 with Sita2's limits.
        Dim i As Short
        i = 7
        Call checkSita(i)
    End Sub


    '---------------------------------------------------------------------------
    'テキストボックス        : subSita2
    '機能                    : 文字全選択
    Private Sub subSita2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles subSita2.Enter

        If Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_subSita2 = True
        Else
            subSita2.SelectAll()
        End If

    End Sub

    Private Sub subSita2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles subSita2.MouseDown

        If bClickAllSelectFlag_subSita2 = True Then
            subSita2.SelectAll()
            bClickAllSelectFlag_subSita2 = False
        End If

    End Sub

    '---------------------------------------------------------------------------
    'テキストボックス        : subSita3
    '機能                    : 最大値最少値をチェック
    Private Sub subSita3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles subSita3.TextChanged
        ' Slot 8 checks subSita3 with Sita3's limits.
        Dim i As Short
        i = 8
        Call checkSita(i)
    End Sub


    '---------------------------------------------------------------------------
    'テキストボックス        : subSita3
    '機能                    : 文字全選択
    Private Sub subSita3_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles subSita3.Enter

        If Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_subSita3 = True
        Else
            subSita3.SelectAll()
        End If

    End Sub

    Private Sub subSita3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles subSita3.MouseDown

        If bClickAllSelectFlag_subSita3 = True Then
            subSita3.SelectAll()
            bClickAllSelectFlag_subSita3 = False
        End If

    End Sub

    '---------------------------------------------------------------------------
    'テキストボックス        : subSita4
    '機能                    : 最大値最少値をチェック
    Private Sub subSita4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles subSita4.TextChanged
        ' Slot 9 checks subSita4 with Sita4's limits.
        Dim i As Short
        i = 9
        Call checkSita(i)
    End Sub


    '---------------------------------------------------------------------------
    'テキストボックス        : subSita4
    '機能                    : 文字全選択
    Private Sub subSita4_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles subSita4.Enter

        If Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_subSita4 = True
        Else
            subSita4.SelectAll()
        End If

    End Sub

    Private Sub subSita4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles subSita4.MouseDown

        If bClickAllSelectFlag_subSita4 = True Then
            subSita4.SelectAll()
            bClickAllSelectFlag_subSita4 = False
        End If

    End Sub

    '---------------------------------------------------------------------------
    'テキストボックス        : subSita5
    '機能                    : 最大値最少値をチェック
    Private Sub subSita5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles subSita5.TextChanged
        ' Slot 10 checks subSita5 with Sita5's limits.
        Dim i As Short
        i = 10
        Call checkSita(i)
    End Sub


    '---------------------------------------------------------------------------
    'テキストボックス        : subSita5
    '機能                    : 文字全選択
    Private Sub subSita5_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles subSita5.Enter

        If Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_subSita5 = True
        Else
            subSita5.SelectAll()
        End If

    End Sub

    Private Sub subSita5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles subSita5.MouseDown

        If bClickAllSelectFlag_subSita5 = True Then
            subSita5.SelectAll()
            bClickAllSelectFlag_subSita5 = False
        End If

    End Sub

    '---------------------------------------------------------------------------
    'テキストボックス        : subSita6
    '機能                    : 最大値最少値をチェック
    Private Sub subSita6_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles subSita6.TextChanged
        ' Slot 11 checks subSita6 with Sita6's limits.
        Dim i As Short
        i = 11
        Call checkSita(i)
    End Sub


    '---------------------------------------------------------------------------
    'テキストボックス        : subSita6
    '機能                    : 文字全選択
    Private Sub subSita6_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles subSita6.Enter

        If Control.MouseButtons <> 0 Then
            bClickAllSelectFlag_subSita6 = True
        Else
            subSita6.SelectAll()
        End If

    End Sub

    Private Sub subSita6_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles subSita6.MouseDown

        If bClickAllSelectFlag_subSita6 = True Then
            subSita6.SelectAll()
            bClickAllSelectFlag_subSita6 = False
        End If

    End Sub

    '---------------------------------------------------------------------------
    'ＳＩＴＡの整合性を返す関数
    'Sita range
    Private Function SitaValCheck(ByRef ID As Short) As Boolean
        ' Checks all twelve Sita texts against their limits in slot order and returns True only
        ' when every one is in range. Through the ByRef ID it reports the 1-based number of the
        ' first failing box, or 0 when all pass. For example, Sita3 out of range gives 3 and
        ' subSita1 gives 7; later failures are not reported.
        Dim i As Short
        Dim SitaCheck(12) As Single
        SitaValCheck = False
        SitaCheck(0) = Val(Sita1.Text)
        SitaCheck(1) = Val(Sita2.Text)
        SitaCheck(2) = Val(Sita3.Text)
        SitaCheck(3) = Val(Sita4.Text)
        SitaCheck(4) = Val(Sita5.Text)
        SitaCheck(5) = Val(Sita6.Text)
        SitaCheck(6) = Val(subSita1.Text)
        SitaCheck(7) = Val(subSita2.Text)
        SitaCheck(8) = Val(subSita3.Text)
        SitaCheck(9) = Val(subSita4.Text)
        SitaCheck(10) = Val(subSita5.Text)
        SitaCheck(11) = Val(subSita6.Text)

        For i = 0 To 11
            ' Bounds are inclusive, so a value equal to SitaMax or SitaMin passes.
            If SitaCheck(i) > SitaMax(i) Or SitaCheck(i) < SitaMin(i) Then
                ' Adding 1 keeps 0 free to mean that no box failed.
                ID = CShort(i + 1)
                Exit Function
            End If
        Next i
        ID = 0
        SitaValCheck = True

    End Function


End Class

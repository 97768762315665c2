' Handles the Setup form's events. Control changes are mirrored into shared settings (INIFileData,
' FavSettings, endPositionValue), groups of controls are enabled or disabled for two pages, and
' numeric text fields are validated or normalised. Each event writes its value straight into a
' global structure. The Check functions return a Boolean; on failure they switch SSTab1 to tab
' index 4, show a message and usually focus the offending box. In Japanese mode the Leave handlers
' narrow full-width input so later parsing sees half-width digits, and the radio handlers act only
' when their own control becomes checked.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks

Partial Friend Class Setup
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When focus arrives by mouse click, the click itself would undo a select-all done here. So
    ''' while a mouse button is down, the select-all is deferred to the MouseDown handler through
    ''' bClickAllSelectFlag_WidthText. Focus arriving by keyboard selects the text immediately.
    ''' </summary>
    Private Sub widthtext_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ValidOutputAreaX_Text.Enter
        If System.Windows.Forms.Control.MouseButtons <> System.Windows.Forms.MouseButtons.None Then
            bClickAllSelectFlag_WidthText = True
        Else
            ValidOutputAreaX_Text.SelectAll()
        End If
    End Sub

    ''' <summary>
    ''' Acts only once after a deferred Enter: it selects all the text and clears the flag, so later
    ''' clicks in the already focused box place the caret normally.
    ''' </summary>
    Private Sub WidthText_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ValidOutputAreaX_Text.MouseDown
        If bClickAllSelectFlag_WidthText Then
            ValidOutputAreaX_Text.SelectAll()
            bClickAllSelectFlag_WidthText = False
        End If
    End Sub

    'UPGRADE_WARNING: イベント SSTab1.SelectedIndexChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub SSTab1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTab1.SelectedIndexChanged
        ' A Static local is initialised only on the first call. Every call then overwrites it with
        ' the newly selected index, so it keeps the latest tab index between calls.
        Static CurrentTab As Short = SSTab1.SelectedIndex
        CurrentTab = SSTab1.SelectedIndex
    End Sub


    ''' <summary>
    ''' The plotter choice, the valid output area X/Y boxes and the reset button switch together on
    ''' bOpenWindow. All four are editable only while bOpenWindow is False.
    ''' </summary>
    Private Sub Page1_On()

        If bOpenWindow = False Then
            'プロッタ選択エリアの設定 20030825
            UsePlotter_Combo.Enabled = True
            'UPGRADE_WARNING: オブジェクト Control(?).Enabled の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
            ValidOutputAreaX_Text.Enabled = True
            'UPGRADE_WARNING: オブジェクト Control(?).Enabled の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
            ValidOutputAreaY_Text.Enabled = True
            'UPGRADE_WARNING: オブジェクト ValidOutputAreaReSet_Button.Enabled の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
            ValidOutputAreaReSet_Button.Enabled = True
        Else
            'プロッタ選択エリアの設定 20030825
            UsePlotter_Combo.Enabled = False
            'UPGRADE_WARNING: オブジェクト Control(?).Enabled の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
            ValidOutputAreaX_Text.Enabled = False
            'UPGRADE_WARNING: オブジェクト Control(?).Enabled の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
            ValidOutputAreaY_Text.Enabled = False
            'UPGRADE_WARNING: オブジェクト ValidOutputAreaReSet_Button.Enabled の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
            ValidOutputAreaReSet_Button.Enabled = False
        End If

        ' The origin radios are only ever enabled here, never disabled. When fOriginNoSelect is
        ' True they keep whatever Enabled state they already had, such as the False left by
        ' Page1_Off.
        If fOriginNoSelect = False Then
            '原点選択エリアの設定 20030825
            OriginSelectPlotterOrigin_Radio.Enabled = True
            OriginSelectCenter_Radio.Enabled = True
        End If
    End Sub
    ''' <summary>
    ''' Disables the plotter choice, both origin radios and the X/Y area boxes regardless of
    ''' bOpenWindow or fOriginNoSelect.
    ''' </summary>
    Private Sub Page1_Off()

        'プロッタ選択エリアの設定 20030825
        UsePlotter_Combo.Enabled = False
        '原点選択エリアの設定 20030825
        OriginSelectPlotterOrigin_Radio.Enabled = False
        OriginSelectCenter_Radio.Enabled = False
        'UPGRADE_WARNING: オブジェクト Control(?).Enabled の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
        ValidOutputAreaX_Text.Enabled = False
        'UPGRADE_WARNING: オブジェクト Control(?).Enabled の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
        ValidOutputAreaY_Text.Enabled = False
    End Sub

    ''' <summary>
    ''' The port combo and handshake check are enabled in every case, but the serial parameter
    ''' controls only when fLptSelected is False. ParityFalse runs after ParamTrue, so with 8 data
    ''' bits checked its setting is the last one applied.
    ''' </summary>
    Private Sub Page2_On()
        PortName_Combo.Enabled = True
        If fLptSelected = False Then
            ParamTrue()
            If Databit8_Option.Checked Then ParityFalse()
        End If
        Handshake_Check.Enabled = True
    End Sub
    ''' <summary>
    ''' Counterpart of Page2_On: disables the port, parameter and handshake controls without looking
    ''' at fLptSelected.
    ''' </summary>
    Private Sub Page2_Off()
        PortName_Combo.Enabled = False
        ParamFalse()
        Handshake_Check.Enabled = False
    End Sub

    'UPGRADE_WARNING: イベント OptionHeadPositionLeftTop.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub OptionHeadPositionLeftTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'UPGRADE_WARNING: オブジェクト sender.Checked の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
        If sender.Checked Then endPositionValue = 1
    End Sub
    'UPGRADE_WARNING: イベント OptionHeadPositionRightTop.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub OptionHeadPositionRightTop_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'UPGRADE_WARNING: オブジェクト sender.Checked の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
        If sender.Checked Then endPositionValue = 2
    End Sub
    'UPGRADE_WARNING: イベント OptionHeadPositionOrigin.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub OptionHeadPositionOrigin_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'UPGRADE_WARNING: オブジェクト sender.Checked の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
        If sender.Checked Then endPositionValue = 0
    End Sub
    'UPGRADE_WARNING: イベント OptionHeadPositionRightBottom.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub OptionHeadPositionRightBottom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'UPGRADE_WARNING: オブジェクト sender.Checked の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
        If sender.Checked Then endPositionValue = 3
    End Sub
    'UPGRADE_WARNING: イベント OptionHeadPositionOffset.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub OptionHeadPositionOffset_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'UPGRADE_WARNING: オブジェクト sender.Checked の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
        If sender.Checked Then endPositionValue = 4
    End Sub

    ''' <summary>
    ''' Together with the five handlers above, this maps the head position radios to
    ''' endPositionValue: Origin 0, LeftTop 1, RightTop 2, RightBottom 3, Offset 4, None 5. Each
    ''' acts only when its radio becomes checked, so the unchecking event of the previous radio
    ''' leaves the value alone. With Option Strict Off, sender.Checked is resolved late-bound at run
    ''' time.
    ''' </summary>
    Private Sub OptionHeadPositionNone_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        'UPGRADE_WARNING: オブジェクト sender.Checked の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
        If sender.Checked Then

            endPositionValue = 5
        End If
    End Sub
    '入力チェック追加(同一点設定) 20060131
    Private Function CheckSamePointVal() As Boolean

        ' Checks the same-point width against 5..20 and against the make-line distance, and
        ' returns True only when both checks pass. Any failure switches to tab index 4 so the user
        ' sees the field.
        On Error GoTo ERR_NUMERIC
        Dim SamePointCut As Integer
        Dim MakeLineDis As Integer

        ' Both flags are set before any parsing, so they hold these values on return whether
        ' validation passes or fails.
        SamePointCutChkOn = True
        LastSamePointFlag = False
        CheckSamePointVal = False

        ' CInt rounds rather than truncates, using banker's rounding: "12.5" gives 12 and "20.4"
        ' gives 20, which passes. Non-numeric text raises error 13, which is handled at
        ' ERR_NUMERIC.
        SamePointCut = CInt(SamePointWidth_Text.Text)
        ' The distance is parsed here too. A non-numeric distance therefore also lands in
        ' ERR_NUMERIC, and its message and focus go to the width box.
        MakeLineDis = CInt(MakeLineDis_Text.Text)

        ' The range is inclusive: 5 and 20 pass, while 4 and 21 fail.
        If (SamePointCut > 20) Or (SamePointCut < 5) Then
            SSTab1.SelectedIndex = 4
            CallMsg(3)
            'UPGRADE_WARNING: メソッド SamePointWidth_Text.SetFocus の優先順位が変わった可能性があります。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
            SamePointWidth_Text.Focus()
            Exit Function
        End If

        ' The width must not exceed the distance. Width 10 with distance 8 fails, and width 10
        ' with distance 10 passes. This path shows its message without moving focus.
        If SamePointCut > MakeLineDis Then

            SSTab1.SelectedIndex = 4
            MsgBox(My.Resources.str1398)
            Exit Function
        End If

        CheckSamePointVal = True
        Exit Function

ERR_NUMERIC:
        ' Only type-mismatch errors (13) show a message. Any other runtime error returns False
        ' silently, because the function value was already set to False at the start.
        If Err.Number = 13 Then
            SSTab1.SelectedIndex = 4
            CallMsg(3)
            'UPGRADE_WARNING: メソッド SamePointWidth_Text.SetFocus の優先順位が変わった可能性があります。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
            SamePointWidth_Text.Focus()
        End If
        Exit Function
    End Function


    ''' <summary>
    ''' Checks the make-line distance as an integer in 10..1000 inclusive: "9" and "1001" fail, "10"
    ''' passes. Non-numeric text raises error 13 in CInt and gets the same message and focus as an
    ''' out-of-range value.
    ''' </summary>
    Private Function CheckMakeLineDisVal() As Boolean

        On Error GoTo ERR_NUMERIC
        Dim SamePointCutKyori As Integer
        CheckMakeLineDisVal = False


        SamePointCutKyori = CInt(MakeLineDis_Text.Text)

        ' CInt has already rounded the input, so "1000.4" becomes 1000 and passes, while "1000.6"
        ' becomes 1001 and fails.
        If SamePointCutKyori > 1000 Or SamePointCutKyori < 10 Then
            SSTab1.SelectedIndex = 4
            MsgBox(My.Resources.str1391)
            'UPGRADE_WARNING: メソッド MakeLineDis_Text.SetFocus の優先順位が変わった可能性があります。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
            MakeLineDis_Text.Focus()
            Exit Function
        End If
        CheckMakeLineDisVal = True
        Exit Function
ERR_NUMERIC:
        If Err.Number = 13 Then
            SSTab1.SelectedIndex = 4
            MsgBox(My.Resources.str1391)
            'UPGRADE_WARNING: メソッド MakeLineDis_Text.SetFocus の優先順位が変わった可能性があります。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
            MakeLineDis_Text.Focus()
        End If
        Exit Function
    End Function

    ''' <summary>
    ''' Checks the make-line value as a Single in 0..1 inclusive: "0.5" and "1" pass, "1.2" and
    ''' "-0.1" fail. Unlike the integer checks, a fractional input is kept as typed.
    ''' </summary>
    Private Function CheckMakeLineDegVal() As Boolean

        'MakeLineDeg_Text
        On Error GoTo ERR_NUMERIC
        Dim SamePointCutDeg As Single

        CheckMakeLineDegVal = False
        ' CSng on non-numeric text raises error 13, which is handled below with the same message
        ' as an out-of-range value.
        SamePointCutDeg = CSng(MakeLineDeg_Text.Text)


        If SamePointCutDeg > 1 Or SamePointCutDeg < 0 Then
            SSTab1.SelectedIndex = 4
            MsgBox(My.Resources.str1392)

            'UPGRADE_WARNING: メソッド MakeLineDeg_Text.SetFocus の優先順位が変わった可能性があります。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
            MakeLineDeg_Text.Focus()
            Exit Function
        End If

        CheckMakeLineDegVal = True
        Exit Function

ERR_NUMERIC:
        ' Other runtime errors fall through to Exit Function with the return value already False.
        If Err.Number = 13 Then
            SSTab1.SelectedIndex = 4
            MsgBox(My.Resources.str1392)
            'UPGRADE_WARNING: メソッド MakeLineDeg_Text.SetFocus の優先順位が変わった可能性があります。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
            MakeLineDeg_Text.Focus()
        End If

        Exit Function
    End Function

    'UPGRADE_WARNING: イベント ZPosSetFeltTop0_RadioButton.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub ZPosSetFeltTop0_RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZPosSetFeltTop0_RadioButton.CheckedChanged
        'UPGRADE_WARNING: オブジェクト sender.Checked の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
        If sender.Checked Then
            ' The two Z position radios are kept mutually exclusive, and the picture and
            ' INIFileData.Plotter.ZPosSetMethod follow the checked one: 0 for felt top, 1 for
            ' media top. Setting the other radio False raises its CheckedChanged, which does
            ' nothing because that sender is unchecked.
            ZPosSetMediaTop0_RadioButton.Checked = False
            ZPosSetFeltTop0_RadioButton.Checked = True
            ZPosSetMethod_PictureBox.Image = My.Resources.SetupDialog_ZPosSetFeltTop0
            INIFileData.Plotter.ZPosSetMethod = 0

        End If
    End Sub
    'UPGRADE_WARNING: イベント ZPosSetMediaTop0_RadioButton.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub ZPosSetMediaTop0_RadioButton_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ZPosSetMediaTop0_RadioButton.CheckedChanged

        'UPGRADE_WARNING: オブジェクト sender.Checked の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
        If sender.Checked Then
            ' Mirror of the felt-top handler, selecting the media-top picture and ZPosSetMethod 1.
            ZPosSetMediaTop0_RadioButton.Checked = True
            ZPosSetFeltTop0_RadioButton.Checked = False
            ZPosSetMethod_PictureBox.Image = My.Resources.SetupDialog_ZPosSetMediaTop0
            INIFileData.Plotter.ZPosSetMethod = 1

        End If

    End Sub
    'UPGRADE_WARNING: イベント ValidOutputAreaX_Text.Leave の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub ValidOutputAreaX_Text_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValidOutputAreaX_Text.Leave
        ' In Japanese mode, full-width characters are converted to half-width (StrConv Narrow,
        ' with locale 0 meaning the default) so that later parsing with CInt or CSng sees ordinary
        ' digits. Other languages keep the text unchanged. The same pattern repeats for the Y,
        ' same-point and make-line boxes below.
        If AppLang = "JP" Then

            'UPGRADE_WARNING: オブジェクト ValidOutputAreaX_Text.Text の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
            ValidOutputAreaX_Text.Text = VB.StrConv(ValidOutputAreaX_Text.Text, VbStrConv.Narrow, 0)

        End If
    End Sub
    'UPGRADE_WARNING: イベント ValidOutputAreaY_Text.Leave の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub ValidOutputAreaY_Text_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ValidOutputAreaY_Text.Leave

        If AppLang = "JP" Then
            'UPGRADE_WARNING: オブジェクト ValidOutputAreaY_Text.Text の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
            ValidOutputAreaY_Text.Text = VB.StrConv(ValidOutputAreaY_Text.Text, VbStrConv.Narrow, 0)
        End If
    End Sub
    'UPGRADE_WARNING: イベント SamePointWidth_Text.Leave の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub SamePointWidth_Text_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles SamePointWidth_Text.Leave
        If AppLang = "JP" Then

            'UPGRADE_WARNING: オブジェクト SamePointWidth_Text.Text の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
            SamePointWidth_Text.Text = VB.StrConv(SamePointWidth_Text.Text, VbStrConv.Narrow, 0)

        End If


    End Sub
    'UPGRADE_WARNING: イベント MakeLineDis_Text.Leave の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub MakeLineDis_Text_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeLineDis_Text.Leave
        If AppLang = "JP" Then
            'UPGRADE_WARNING: オブジェクト MakeLineDis_Text.Text の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
            MakeLineDis_Text.Text = VB.StrConv(MakeLineDis_Text.Text, VbStrConv.Narrow, 0)
        End If
    End Sub
    'UPGRADE_WARNING: イベント MakeLineDeg_Text.Leave の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub MakeLineDeg_Text_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles MakeLineDeg_Text.Leave

        If AppLang = "JP" Then
            'UPGRADE_WARNING: オブジェクト MakeLineDeg_Text.Text の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
            MakeLineDeg_Text.Text = VB.StrConv(MakeLineDeg_Text.Text, VbStrConv.Narrow, 0)
        End If
    End Sub
    'メニューアイコン小チェック 19991125
    'UPGRADE_WARNING: イベント MenuIcon_small.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub MenuIcon_small_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuIcon_small.CheckedChanged
        'UPGRADE_WARNING: オブジェクト sender.Checked の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
        If sender.Checked Then
            ' MenuIconSize 0 means small and 1 means large. Each handler sets both check states
            ' explicitly and reacts only when its own control becomes checked.
            MenuIcon_Large.Checked = False
            MenuIcon_small.Checked = True
            INIFileData.Other.MenuIconSize = 0
        End If
    End Sub
    'メニューアイコン大チェック 19991125
    'UPGRADE_WARNING: イベント MenuIcon_Large.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub MenuIcon_Large_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuIcon_Large.CheckedChanged

        'UPGRADE_WARNING: オブジェクト sender.Checked の既定プロパティを解決できませんでした。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm' をクリックしてください。
        If sender.Checked Then
            MenuIcon_small.Checked = False
            MenuIcon_Large.Checked = True
            INIFileData.Other.MenuIconSize = 1
        End If

    End Sub
    ''' <summary>
    ''' Copies six tool entries, EiTool(0) through EiTool(5), into INIFileData.Plotter.Tool, then
    ''' copies the four length and limit values into EobjSetProp.
    ''' </summary>
    Private Sub ToolInit()
        INIFileData.Plotter.Tool(0) = EiTool(0)
        INIFileData.Plotter.Tool(1) = EiTool(1)
        INIFileData.Plotter.Tool(2) = EiTool(2)
        INIFileData.Plotter.Tool(3) = EiTool(3)
        INIFileData.Plotter.Tool(4) = EiTool(4)
        INIFileData.Plotter.Tool(5) = EiTool(5)

        EobjSetProp.HighLen = ErHighDrawLength
        EobjSetProp.LowLen = ErLowDrawLength
        EobjSetProp.HighLim = ErHighLimit
        EobjSetProp.LowLim = ErLowLimit
    End Sub


    'UPGRADE_WARNING: イベント ComboBox_Black.SelectedIndexChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub ComboBox_Black_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Black.SelectedIndexChanged

        ' FavSettings rows 0..7 hold a cut condition ID per colour: Black 0, Red 1, Yellow 2,
        ' Green 3, Cyan 4, Blue 5, Magenta 6, user colour 7. Rows 8..15 hold each colour's on/off
        ' flag, eight rows further on. An empty name stores 0 without any lookup.
        Dim str As String = ComboBox_Black.Items(ComboBox_Black.SelectedIndex)
        If str = "" Then
            FavSettings(0, 0).Value = 0
        Else
            FavSettings(0, 0).Value = condSet.getCutConditionIDFromName(str)
        End If
        ' A lookup result of -1 turns the colour off. Unchecking the box raises
        ' CheckBox_Black_CheckedChanged, which already writes 0 into row 8 if the box was checked.
        ' The explicit assignment also covers a box that was already unchecked, where no event
        ' fires.
        If FavSettings(0, 0).Value = -1 Then
            CheckBox_Black.Checked = False
            FavSettings(8, 0).Value = 0
        End If
    End Sub
    'UPGRADE_WARNING: イベント ComboBox_Red.SelectedIndexChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub ComboBox_Red_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Red.SelectedIndexChanged

        ' Same scheme as Black: the ID goes in row 1 and the flag in row 9.
        Dim str As String = ComboBox_Red.Items(ComboBox_Red.SelectedIndex)
        If str = "" Then
            FavSettings(1, 0).Value = 0
        Else
            FavSettings(1, 0).Value = condSet.getCutConditionIDFromName(str)
        End If
        If FavSettings(1, 0).Value = -1 Then
            CheckBox_Red.Checked = False
            FavSettings(9, 0).Value = 0
        End If
    End Sub
    'UPGRADE_WARNING: イベント ComboBox_Yellow.SelectedIndexChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub ComboBox_Yellow_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Yellow.SelectedIndexChanged

        ' Yellow uses row 2 for the ID and row 10 for the flag.
        Dim str As String = ComboBox_Yellow.Items(ComboBox_Yellow.SelectedIndex)
        If str = "" Then
            FavSettings(2, 0).Value = 0
        Else
            FavSettings(2, 0).Value = condSet.getCutConditionIDFromName(str)
        End If
        If FavSettings(2, 0).Value = -1 Then
            CheckBox_Yellow.Checked = False
            FavSettings(10, 0).Value = 0
        End If
    End Sub

    Private Sub ComboBox_Green_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Green.SelectedIndexChanged

        ' Green uses row 3 for the ID and row 11 for the flag.
        Dim str As String = ComboBox_Green.Items(ComboBox_Green.SelectedIndex)
        If str = "" Then
            FavSettings(3, 0).Value = 0
        Else
            FavSettings(3, 0).Value = condSet.getCutConditionIDFromName(str)
        End If
        If FavSettings(3, 0).Value = -1 Then
            CheckBox_Green.Checked = False
            FavSettings(11, 0).Value = 0
        End If
    End Sub
    Private Sub ComboBox_Cyan_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Cyan.SelectedIndexChanged

        ' Cyan uses row 4 for the ID and row 12 for the flag.
        Dim str As String = ComboBox_Cyan.Items(ComboBox_Cyan.SelectedIndex)
        If str = "" Then
            FavSettings(4, 0).Value = 0
        Else
            FavSettings(4, 0).Value = condSet.getCutConditionIDFromName(str)
        End If
        If FavSettings(4, 0).Value = -1 Then
            CheckBox_Cyan.Checked = False
            FavSettings(12, 0).Value = 0
        End If
    End Sub
    Private Sub ComboBox_Blue_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Blue.SelectedIndexChanged

        ' Blue uses row 5 for the ID and row 13 for the flag.
        Dim str As String = ComboBox_Blue.Items(ComboBox_Blue.SelectedIndex)
        If str = "" Then
            FavSettings(5, 0).Value = 0
        Else
            FavSettings(5, 0).Value = condSet.getCutConditionIDFromName(str)
        End If
        If FavSettings(5, 0).Value = -1 Then
            CheckBox_Blue.Checked = False
            FavSettings(13, 0).Value = 0
        End If
    End Sub

    Private Sub ComboBox_Magenta_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_Magenta.SelectedIndexChanged

        ' Magenta uses row 6 for the ID and row 14 for the flag.
        Dim str As String = ComboBox_Magenta.Items(ComboBox_Magenta.SelectedIndex)
        If str = "" Then
            FavSettings(6, 0).Value = 0
        Else
            FavSettings(6, 0).Value = condSet.getCutConditionIDFromName(str)
        End If
        If FavSettings(6, 0).Value = -1 Then
            CheckBox_Magenta.Checked = False
            FavSettings(14, 0).Value = 0
        End If
    End Sub

    Private Sub ComboBox_userColor_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox_userColor.SelectedIndexChanged

        ' User colour uses row 7 for the ID and row 15 for the flag.
        Dim str As String = ComboBox_userColor.Items(ComboBox_userColor.SelectedIndex)
        If str = "" Then
            FavSettings(7, 0).Value = 0
        Else
            FavSettings(7, 0).Value = condSet.getCutConditionIDFromName(str)
        End If
        If FavSettings(7, 0).Value = -1 Then
            CheckBox_userColor.Checked = False
            FavSettings(15, 0).Value = 0
        End If
    End Sub

    'UPGRADE_WARNING: イベント CheckBox_Black.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub CheckBox_Black_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Black.CheckedChanged
        ' Each colour box maps directly to 1 or 0 in its flag row, from Black in row 8 through
        ' user colour in row 15. These handlers also fire when the combo handlers above clear a
        ' box.
        If CheckBox_Black.Checked Then
            FavSettings(8, 0).Value = 1
        Else
            FavSettings(8, 0).Value = 0
        End If
    End Sub
    'UPGRADE_WARNING: イベント CheckBox_Red.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub CheckBox_Red_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Red.CheckedChanged
        If CheckBox_Red.Checked Then
            FavSettings(9, 0).Value = 1
        Else
            FavSettings(9, 0).Value = 0
        End If
    End Sub
    'UPGRADE_WARNING: イベント CheckBox_Yellow.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub CheckBox_Yellow_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Yellow.CheckedChanged
        If CheckBox_Yellow.Checked Then
            FavSettings(10, 0).Value = 1
        Else
            FavSettings(10, 0).Value = 0
        End If
    End Sub
    'UPGRADE_WARNING: イベント CheckBox_Green.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub CheckBox_Green_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Green.CheckedChanged
        If CheckBox_Green.Checked Then
            FavSettings(11, 0).Value = 1
        Else
            FavSettings(11, 0).Value = 0
        End If
    End Sub
    'UPGRADE_WARNING: イベント CheckBox_Cyan.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub CheckBox_Cyan_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Cyan.CheckedChanged
        If CheckBox_Cyan.Checked Then
            FavSettings(12, 0).Value = 1
        Else
            FavSettings(12, 0).Value = 0
        End If
    End Sub
    'UPGRADE_WARNING: イベント CheckBox_Blue.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub CheckBox_Blue_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Blue.CheckedChanged
        If CheckBox_Blue.Checked Then
            FavSettings(13, 0).Value = 1
        Else
            FavSettings(13, 0).Value = 0
        End If
    End Sub
    'UPGRADE_WARNING: イベント CheckBox_Magenta.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub CheckBox_Magenta_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_Magenta.CheckedChanged
        If CheckBox_Magenta.Checked Then
            FavSettings(14, 0).Value = 1
        Else
            FavSettings(14, 0).Value = 0
        End If
    End Sub
    'UPGRADE_WARNING: イベント CheckBox_userColor.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub CheckBox_userColor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_userColor.CheckedChanged
        If CheckBox_userColor.Checked Then
            FavSettings(15, 0).Value = 1
        Else
            FavSettings(15, 0).Value = 0
        End If
    End Sub
    'UPGRADE_WARNING: イベント PictureBox_userColor.DoubleClick の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub PictureBox_userColor_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles PictureBox_userColor.DoubleClick
        ' The chosen colour is converted to an OLE colour integer with ColorTranslator.ToOle and
        ' stored in FavSettings row 16. The swatch is repainted from that same integer, so display
        ' and stored value match. Cancel leaves both unchanged.
        Dim userColor As Integer
        ' Any exception raised while opening or reading the dialog is caught and ignored, and the
        ' previous colour stays.
        Try
            'カラーの選択 20060921追加
            MDIForm1.ComD1Color.AllowFullOpen = True
            'ダイアログを表示し、戻り値がOKの時は、選択されたカラーを表示する
            Dim retVal As DialogResult = MDIForm1.ComD1Color.ShowDialog()
            If DialogResult.OK = retVal Then
                'ユーザー指定カラーを変更
                userColor = ColorTranslator.ToOle(MDIForm1.ComD1Color.Color)
                PictureBox_userColor.BackColor = ColorTranslator.FromOle(userColor)
                FavSettings(16, 0).Value = userColor
            End If
        Catch ex As Exception

        End Try

    End Sub
    'UPGRADE_WARNING: イベント PictureBox_TextLayerColor.DoubleClick の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub PictureBox_TextLayerColor_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox_TextLayerColor.DoubleClick
        ' BeforeColor receives the swatch's current colour as an OLE integer before
        ' ColorSelectDialog opens. After the dialog returns, Draw_m.SelectColor supplies the new
        ' colour, which goes to the swatch and to FavSettings row 17.
        BeforeColor = ColorTranslator.ToOle(sender.backColor)
        ColorSelectDialog.ShowDialog()
        Dim LayerColor As Integer = Draw_m.SelectColor
        PictureBox_TextLayerColor.BackColor = ColorTranslator.FromOle(LayerColor)
        FavSettings(17, 0).Value = LayerColor
    End Sub
    'UPGRADE_WARNING: イベント CheckBox_TextDivide.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub CheckBox_TextDivide_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_TextDivide.CheckedChanged
        ' The text divide flag lives in row 18: 1 when checked, 0 otherwise.
        If CheckBox_TextDivide.Checked = True Then
            FavSettings(18, 0).Value = 1
        Else
            FavSettings(18, 0).Value = 0
        End If


    End Sub
    'UPGRADE_WARNING: イベント PictureBox_DimLayerColor.DoubleClick の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub PictureBox_DimLayerColor_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox_DimLayerColor.DoubleClick

        ' Same flow as the text layer colour, storing the result in row 19.
        BeforeColor = ColorTranslator.ToOle(sender.backColor)
        ColorSelectDialog.ShowDialog()
        Dim LayerColor As Integer = Draw_m.SelectColor
        PictureBox_DimLayerColor.BackColor = ColorTranslator.FromOle(LayerColor)
        FavSettings(19, 0).Value = LayerColor
    End Sub
    'UPGRADE_WARNING: イベント CheckBox_DimentionDivide.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub CheckBox_DimentionDivide_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox_DimentionDivide.CheckedChanged
        ' The dimension divide flag lives in row 20.
        If CheckBox_DimentionDivide.Checked Then
            FavSettings(20, 0).Value = 1
        Else
            FavSettings(20, 0).Value = 0
        End If
    End Sub
    'UPGRADE_WARNING: イベント RadioButton_CommentPen.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub RadioButton_CommentPen_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_CommentPen.CheckedChanged
        ' Pen output enables the press and speed boxes and sets CommentOutput True; the non-plot
        ' radio below does the reverse. Only the radio becoming checked acts.
        If sender.Checked Then
            RadioButton_CommentPen.Checked = True
            RadioButton_CommentNonPlot.Checked = False
            TextBox_CommentPress.Enabled = True
            TextBox_CommentSpeed.Enabled = True

            INIFileData.Other.CommentOutput = True
        End If
    End Sub
    'UPGRADE_WARNING: イベント RadioButton_CommentNonPlot.CheckedChanged の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub RadioButton_CommentNonPlot_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_CommentNonPlot.CheckedChanged
        If sender.Checked Then
            RadioButton_CommentPen.Checked = False
            RadioButton_CommentNonPlot.Checked = True
            TextBox_CommentPress.Enabled = False
            TextBox_CommentSpeed.Enabled = False

            INIFileData.Other.CommentOutput = False
        End If
    End Sub
    'UPGRADE_WARNING: イベント PictureBox_CommentColor.DoubleClick の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub PictureBox_CommentColor_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox_CommentColor.DoubleClick
        ' Same dialog flow as the layer colours, but the result goes to
        ' INIFileData.Other.CommentLayerColor instead of FavSettings.
        Dim LayerColor As Integer
        BeforeColor = ColorTranslator.ToOle(sender.backColor) '<<2002/09/11>>
        ColorSelectDialog.ShowDialog()
        LayerColor = Draw_m.SelectColor
        PictureBox_CommentColor.BackColor = ColorTranslator.FromOle(LayerColor)
        INIFileData.Other.CommentLayerColor = LayerColor
    End Sub
    'UPGRADE_WARNING: イベント TextBox_CommentPress.Leave の既定の動作を変更しました。 クリックして詳細を表示してください。
    Private Sub TextBox_CommentPress_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox_CommentPress.Leave
        ' Normalises the typed press value when focus leaves the box. Non-numeric text is replaced
        ' by a fallback. Numeric text is truncated to the allowed decimals, clamped to Min..Max,
        ' and only then stored in INIFileData.Other.CommentPress.
        Dim SaveValNum As String
        Dim EditData As String
        Dim Max As Single
        Dim Min As Single
        Dim DecimalPointsEdit As Single
        Dim MatchConst As Single
        Dim iRet As Short
        Dim NotZero As Short = 0

        SaveValNum = INIFileData.Other.CommentPress

        ' The limits come from BaseToolParam when ToolNameSelect is False, otherwise from ToolData
        ' at index 0 (NotZero holds 0).
        If CFGFileData.Tool.ToolNameSelect = False Then

            MatchConst = CFGFileData.Tool.BaseToolParam.PressParam.DefaultParam
            Max = CFGFileData.Tool.BaseToolParam.PressParam.MaxParam
            Min = CFGFileData.Tool.BaseToolParam.PressParam.MinParam
            iRet = CFGFileData.Tool.BaseToolParam.PressParam.DecimalPoint
        Else
            MatchConst = CFGFileData.Tool.ToolData(NotZero).PressParam.DefaultParam
            Max = CFGFileData.Tool.ToolData(NotZero).PressParam.MaxParam
            Min = CFGFileData.Tool.ToolData(NotZero).PressParam.MinParam
            iRet = CFGFileData.Tool.ToolData(NotZero).PressParam.DecimalPoint

        End If

        ' The fallback starts as the stored value and becomes the default when it is missing or
        ' outside Min..Max. With Min 0, Max 10, default 5 and a stored 12, the fallback is 5.
        If SaveValNum Is Nothing Then
            SaveValNum = MatchConst
        End If

        If Val(SaveValNum) > Max Or Val(SaveValNum) < Min Then
            SaveValNum = MatchConst
        End If

        EditData = TextBox_CommentPress.Text

        If AppLang = "JP" Then

            EditData = VB.StrConv(EditData, VbStrConv.Narrow, 0)
        End If
        ' Non-numeric input just restores the fallback text, and INIFileData is not updated on
        ' this path.
        If IsNumeric(EditData) = False Then

            TextBox_CommentPress.Text = SaveValNum
        Else

            ' DecimalPoint acts as a scale. With iRet 10, "2.37" becomes 23.7, floors to 23 and
            ' divides back to 2.3; with iRet 100 it stays 2.37. Math.Floor rounds negatives down,
            ' so "-1.25" with 10 gives -1.3.
            DecimalPointsEdit = CSng(CDbl(EditData))  '小数点以下桁数対応 20001127
            DecimalPointsEdit = DecimalPointsEdit * iRet
            DecimalPointsEdit = Math.Floor(DecimalPointsEdit)
            DecimalPointsEdit = DecimalPointsEdit / iRet
            EditData = DecimalPointsEdit.ToString()
            ' This intermediate text is overwritten below; only the clamped value is kept.
            TextBox_CommentPress.Text = EditData

            ' Clamping happens after truncation. With Max 10, "12.5" truncates to 12.5 and then
            ' clamps to 10; with Min 1, "0.4" becomes 1.
            If CDbl(EditData) > Max Then


                EditData = CStr(Max)

            ElseIf CDbl(EditData) < Min Then

                EditData = CStr(Min)

            End If

            TextBox_CommentPress.Text = EditData
            ' The stored value is read back from the text box, so after a numeric edit INIFileData
            ' and the display agree.
            INIFileData.Other.CommentPress = CSng(TextBox_CommentPress.Text)
        End If

    End Sub

End Class

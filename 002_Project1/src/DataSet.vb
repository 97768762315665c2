''' <summary>
''' Collects either a coordinate offset or a rotation angle from the user and applies it through
''' Edit_m.E_DataEdit. Load lays out the controls from Draw_m.EDrawObj.H_flag and Edit_m.EditMode,
''' and the OK handler reads those same values to choose how Text1 and Text2 are used. The
''' base-point option buttons write straight into Draw_m.EDrawObj.CatchFlag as soon as they are
''' clicked, before OK. The focus and leave handlers select all text on entry and turn unparseable
''' text into "0", so OK usually gets numbers. Outside mode "K", the offset and its save flag are
''' loaded from INIFileData on open and written back on OK.
''' </summary>
Friend Class DataSet
	Inherits System.Windows.Forms.Form

	Dim  bClickAllSelectFlag_Text1 As Boolean		'テキストボックス1のクリックでの全選択を行うかどうか
    Dim bClickAllSelectFlag_Text2 As Boolean        'テキストボックス2のクリックでの全選択を行うかどうか

	''' <summary>
	''' Index of the last base-point option button pressed; it is also copied into
	''' Draw_m.EDrawObj.CatchFlag.
	''' </summary>
	Dim CatchPoint As Short

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim offsetx, offsety As Single
        Dim Bottom As Single

        ' This runs before On Error, so a failure here is not caught by ErrorHandler. Bottom is
        ' used to flip Y: with a 200 mm client height, Kiteny 50 and offsety 5, the point's Y is
        ' 200 - 50 - 5 = 145.
        Bottom = VB6Compatibility.FromPixelsY(Draw_m.EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters)

        On Error GoTo ErrorHandler
        ' Tab index 1 is the base-point tab, whose choice was already applied in
        ' Kitenpoint_MouseDown, so OK only closes the form.
        If SSTab1.SelectedIndex = 1 Then Me.Close() : Exit Sub

        If Draw_m.EDrawObj.H_flag = 5 And Edit_m.EditMode = "K" Then
            ' Converts degrees to radians, so 90 becomes about 1.5708.
            Edit_m.E_DataEdit.kaitenrad = CSng(Text1.Text) / 180 * System.Math.PI
            Edit_m.E_DataEdit.ZahyouSet = True
            ' offsetx and offsety are never assigned in this branch, so they stay 0 and the point
            ' passed is the base point itself.
            Edit_m.E_DataEdit.Edit_point1(jele3(debug_m.Eizumenid).Kitenx + offsetx, Bottom - jele3(debug_m.Eizumenid).Kiteny - offsety, 0)
            Edit_m.E_DataEdit.ZahyouSet = False
            ' After the edit, ShokikaFlag asks for a fresh edit object; the old one is released
            ' before it is replaced.
            If Edit_m.ShokikaFlag = True Then
                ReleaseEditData()
                Edit_m.E_DataEdit = New EditData
                Edit_m.ShokikaFlag = False
            End If
        Else
            If soutai.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                ' Absolute mode divides the typed values by SsRitu. With SsRitu 2, typing 10 gives
                ' an offset of 5.
                offsetx = CSng(Text1.Text) / SsRitu
                offsety = CSng(Text2.Text) / SsRitu
                Edit_m.E_DataEdit.Edit_point1(jele3(debug_m.Eizumenid).Kitenx + offsetx, Bottom - jele3(debug_m.Eizumenid).Kiteny - offsety, 0)
                If Edit_m.ShokikaFlag = True Then
                    ReleaseEditData()
                    Edit_m.E_DataEdit = New EditData
                    Edit_m.ShokikaFlag = False
                End If
            Else
                ' Relative mode adds jele3(0).WK_HL and WK_VR to the scaled input, so the point is
                ' measured from those values and not from zero.
                offsetx = CSng(Text1.Text) / SsRitu + jele3(0).WK_HL
                offsety = CSng(Text2.Text) / SsRitu + jele3(0).WK_VR
                Edit_m.E_DataEdit.Edit_point1(jele3(debug_m.Eizumenid).Kitenx + offsetx, Bottom - jele3(debug_m.Eizumenid).Kiteny - offsety, 0)
                If Edit_m.ShokikaFlag = True Then
                    ReleaseEditData()
                    Edit_m.E_DataEdit = New EditData
                    Edit_m.ShokikaFlag = False
                End If
            End If
        End If

        ' This runs only where Load showed the offset-save option and loaded it from settings
        ' (outside mode "K"; the edit above has already cleared EditMode).
        If OFFSETCheck.Visible Then
            ' A text that fails to parse here jumps to ErrorHandler, which shows the message and
            ' leaves the dialog open.
            INIFileData.Other.OffsetSaveFlag = OFFSETCheck.CheckState
            INIFileData.Other.OffsetSaveX = Single.Parse(Text1.Text)
            INIFileData.Other.OffsetSaveY = Single.Parse(Text2.Text)
        End If

        ' Passes the request on to the layer dialog by setting the position flag and clearing the
        ' open request.
        If LayerDialogOpen_DXFView Then 'ﾚｲﾔﾀﾞｲｱﾛｸﾞからDXFViewDialog表示要求の場合
            LayerDialogOpen_DXFView_PosSet = True
            LayerDialogOpen_DXFView = False
        End If

        ' The form is closed before the redraw, so the drawing is refreshed without the dialog
        ' over it.
        Me.Close()
        Edit_m.DrawDataSet()
        Exit Sub

ErrorHandler:
        ' A failed CSng or Single.Parse lands here. The form stays open so the value can be
        ' corrected.
        MsgBox(My.Resources.str1079)
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Me.Close()
    End Sub

    Private Sub DataSet_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Places the dialog two thirds of the way across the main window, with its bottom edge
        ' level with the main window's bottom edge.
        Me.Left = CInt(MDIForm1.Left + MDIForm1.Width * 2 / 3)
        Me.Top = MDIForm1.Top + (MDIForm1.Height - Me.Height)

        Me.Text = My.Resources.str0410 ' "座標値入力"
        _SSTab1_TabPage1.Text = My.Resources.str0412 ' "基点設定"
        _SSTab1_TabPage0.Text = My.Resources.str0411 ' "座標指定"
        soutai.Text = My.Resources.str0413 ' "相対座標指定"
        kitenset.Text = My.Resources.str0414 ' "基点の設定"
        Command2.Text = My.Resources.str0307 ' キャンセル

        OFFSETCheck.Text = My.Resources.str1234
        Label1.Text = "X:"
        Label2.Text = "Y:"
        ' The integer 0 is turned into the text "0" when it is assigned.
        Text1.Text = 0
        Text2.Text = 0

        Kitenpoint.Item(Draw_m.EDrawObj.CatchFlag).Checked = True
        ' With H_flag 1, relative entry is hidden, so OK always uses the absolute branch.
        If Draw_m.EDrawObj.H_flag = 1 Then
            soutai.Visible = False
            kitenset.Visible = True
        End If
        Kitenpoint.Item(Draw_m.EDrawObj.CatchFlag).Checked = True
        If Edit_m.EditMode = "K" Then
            Select Case Draw_m.EDrawObj.H_flag
                Case 3  '適合コンテナ座標値入力
                    kitenset.Visible = True '基点設定
                    soutai.Visible = True   '相対座標指定
                    Label1.Text = "X:"
                    Label2.Text = "Y:"
                Case 5  '回転
                    kitenset.Visible = True '基点設定
                    ' Rotation needs only an angle, so Text2 is hidden and Text1 takes the
                    ' degrees.
                    Text2.Visible = False   'Y処理表示なし
                    soutai.Visible = False  '相対座標指定なし
                    _SSTab1_TabPage0.Text = My.Resources.str0415
                    Label2.Text = ""
                    Label1.Text = My.Resources.str0416
            End Select
        Else
            ' Making the checkbox visible here is what lets OK write the offset back to
            ' INIFileData.
            OFFSETCheck.Visible = True
            If INIFileData.Other.OffsetSaveFlag = True Then
                OFFSETCheck.CheckState = System.Windows.Forms.CheckState.Checked
                Text1.Text = INIFileData.Other.OffsetSaveX
                Text2.Text = INIFileData.Other.OffsetSaveY
            Else
                OFFSETCheck.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If
        End If

        bClickAllSelectFlag_Text1 = False
        bClickAllSelectFlag_Text2 = False
        Me.ActiveControl = Text1

    End Sub

    '基点の設定
    Private Sub Kitenpoint_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Kitenpoint.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        ' Gets the clicked option button's position in the Kitenpoint array. That number becomes
        ' the new catch point straight away.
        Dim index As Short = Kitenpoint.GetIndex(eventSender)
        CatchPoint = index

        ' H_flag 1 uses CatchHosei; every other H_flag uses EditCatchHosei.
        If Draw_m.EDrawObj.H_flag = 1 Then
            Draw_m.EDrawObj.CatchFlag = CatchPoint
            Draw_m.CatchHosei()
        Else
            Draw_m.EDrawObj.CatchFlag = CatchPoint
            Draw_m.EditCatchHosei()
        End If

    End Sub


    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.TextChanged
        '初期文字列があるので,この時は変換しない
        If Text1.Text = "" Then Return
        If Text1.Text = "-" Then Return

        Dim i_Value As Short
        '文字列を数値へ変換。
        If Short.TryParse(Text1.Text, i_Value) = False Then Return

    End Sub
    Private Sub Text1_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter

        ' If a mouse button is down, focus came from a click, and a selection made now would be
        ' undone by that click.
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            '選択をクリック後に行う為、定数を設定
            bClickAllSelectFlag_Text1 = True
        Else
            '上以外の場合、すぐに全選択を行う
            Text1.SelectAll()
        End If
    End Sub
    Private Sub Text1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text1.MouseDown

        ' The flag is set only by Text1_Enter, so only the first click after focusing selects all.
        If bClickAllSelectFlag_Text1 Then
            'クリック後に全選択を行う
            Text1.SelectAll()
            '選択後の動作は通常通りマウスクリックを可能にする
            bClickAllSelectFlag_Text1 = False
        End If

    End Sub
    Private Sub Text1_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave
        Dim f_Value As Single
        '文字列を数値へ変換。
        If Single.TryParse(Text1.Text, f_Value) = False Then Text1.Text = "0"
    End Sub
    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
        '初期文字列があるので,この時は変換しない
        If Text2.Text = "" Then Return
        If Text2.Text = "-" Then Return

        Dim i_Value As Short
        '文字列を数値へ変換。
        If Short.TryParse(Text2.Text, i_Value) = False Then Return
    End Sub
    Private Sub Text2_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter

        ' Same deferral as Text1_Enter: the select-all waits for the click that gave focus.
        If System.Windows.Forms.Control.MouseButtons <> 0 Then
            '選択をクリック後に行う為、定数を設定
            bClickAllSelectFlag_Text2 = True
        Else
            '上以外の場合、すぐに全選択を行う
            Text2.SelectAll()
        End If
    End Sub
    Private Sub Text2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Text2.MouseDown

        If bClickAllSelectFlag_Text2 Then
            'クリック後に全選択を行う
            Text2.SelectAll()
            '選択後の動作は通常通りマウスクリックを可能にする
            bClickAllSelectFlag_Text2 = False
        End If

    End Sub

    Private Sub Text2_Leave(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text2.Leave
        Dim f_Value As Single
        '文字列を数値へ変換。
        If Single.TryParse(Text2.Text, f_Value) = False Then Text2.Text = "0"
    End Sub
End Class

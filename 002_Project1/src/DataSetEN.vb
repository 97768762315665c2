' A dialog that sets a scale factor and a base point for the drawing being edited, using two tabs.
' The factor is typed into Text1 directly, or derived from a target size typed into Text2. That
' target is divided by the stored width or height, chosen by VrFlag, which the HLVR button
' toggles. Clicking a Kitenpoint option writes the chosen base point into EDrawObj.CatchFlag at
' once. OK applies the factor to E_DataEdit only when the factor tab is active and EditMode is
' "K".
Option Strict Off
Option Explicit On

Friend Class DataSetEN
    Inherits System.Windows.Forms.Form
    '=========================================================
    'DataSetEN()
    Private CatchPoint As Short
    'VR率チェック用
    Dim VrFlag As Boolean
    'Text1,2全選択フラグ
    Dim bClickAllSelectFlag_Text1 As Boolean
    Dim bClickAllSelectFlag_Text2 As Boolean
    '=========================================================
    'OK ボタン
    '
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim Saizu As Single
        Dim wkSinx As Single
        Dim waru As Single
        Dim mx As Single
        Dim my_ As Single

        ' Drawing height in millimetres, used to mirror the base point's Y. This runs before On
        ' Error is installed, so a failure here is not caught by the handler below.
        Saizu = VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters)

        On Error GoTo DataSetEN_ERR

        ' With the base point tab open, OK only closes the form, because the base point was
        ' already applied when it was clicked.
        If SSTab1.SelectedIndex = 1 Then
            Close()
        Else

            If EditMode = "K" Then
                'UPGRADE_ISSUE: オブジェクト E_DataEdit.ZahyouSet はデフォルト プロパティを持っていません。この処理には Interaction.CallByName が必要です。 クリックして詳細を表示 
                E_DataEdit.ZahyouSet = True

                'UPGRADE_WARNING: オブジェクト E_DataEdit.Enritu の既定プロパティを解決できませんでした。 クリックして詳細を表示
                E_DataEdit.Enritu = CSng(Text1.Text)

                'UPGRADE_WARNING: オブジェクト E_DataEdit.Enritu の既定プロパティを解決できませんでした。 クリックして詳細を表示
                mx = ESeekminix * E_DataEdit.Enritu
                'UPGRADE_WARNING: オブジェクト E_DataEdit.Enritu の既定プロパティを解決できませんでした。 クリックして詳細を表示
                my_ = ESeekminiy * E_DataEdit.Enritu
                'UPGRADE_WARNING: オブジェクト E_DataEdit.Enritu の既定プロパティを解決できませんでした。 クリックして詳細を表示
                mx = ESeekmaxx * E_DataEdit.Enritu
                'UPGRADE_WARNING: オブジェクト E_DataEdit.Enritu の既定プロパティを解決できませんでした。 クリックして詳細を表示
                my_ = ESeekmaxy * E_DataEdit.Enritu

                'UPGRADE_WARNING: オブジェクト E_DataEdit.Edit_point1 の既定プロパティを解決できませんでした。 クリックして詳細を表示
                E_DataEdit.Edit_point1((jele3(Eizumenid).Kitenx + wkSinx), (Saizu - jele3(Eizumenid).Kiteny - waru), 0)
                'UPGRADE_ISSUE: オブジェクト E_DataEdit.ZahyouSet はデフォルト プロパティを持っていません。この処理には Interaction.CallByName が必要です。 クリックして詳細を表示
                E_DataEdit.ZahyouSet = False

                ' When ShokikaFlag is set, the edit data is released and replaced by a fresh
                ' EditData, and the flag is cleared so this happens once.
                If ShokikaFlag = True Then
                    M_main.ReleaseEditData()
                    E_DataEdit = New EditData
                    ShokikaFlag = False
                End If
            End If
            Close()
        End If
        Exit Sub

' Any error after On Error, including a bad factor in Text1, shows this message and skips Close.
DataSetEN_ERR:
        MsgBox(My.Resources.str1079)

    End Sub
    '=========================================================
    'キャンセル ボタン
    '
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click

        Close()

    End Sub
    '=========================================================
    'フォーム読み込み
    '
    Private Sub DataSetEN_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo Dataset_Load_ERR

        Text = My.Resources.str0420
        _SSTab1_TabPage1.Text = My.Resources.str0412 '基点設定
        _SSTab1_TabPage0.Text = My.Resources.str0421 '拡大縮小	
        kitenset.Text = My.Resources.str0414
        Command2.Text = My.Resources.str0307

        Dim wkyokohaba As Integer
        Dim wktatehaba As Integer
        ' Assigning to Integer rounds, so this cuts both sizes to two decimals. For example,
        ' 12.3456 becomes 1234.56, then 1235, then 12.35, which is the value the Text2 division
        ' uses.
        wkyokohaba = yokohaba * 100
        wktatehaba = tatehaba * 100
        yokohaba = wkyokohaba / 100
        tatehaba = wktatehaba / 100

        ' Places the dialog two-thirds across the main window and aligns its bottom with the main
        ' window's bottom.
        Me.Left = CInt(My.Forms.MDIForm1.Left + My.Forms.MDIForm1.Width * 2 / 3)
        Me.Top = My.Forms.MDIForm1.Top + (My.Forms.MDIForm1.Height - Me.Height)

        kitenset.Visible = True

        'UPGRADE_ISSUE: オブジェクト EDrawObj.CatchFlag の既定プロパティを解決できませんでした。 クリックして詳細を表示
        Kitenpoint(EDrawObj.CatchFlag).Checked = True


        '拡大率の記録
        Label2.Text = CStr(yokohaba) & "x" & CStr(tatehaba)
        Label1.Text = My.Resources.str0425
        Label3.Text = My.Resources.str0422
        HLVR.Text = My.Resources.str0423


        bClickAllSelectFlag_Text1 = False
        bClickAllSelectFlag_Text2 = False

        ' フォーム起動時、テキスト１にフォーカスをもたせる
        Me.ActiveControl = Text1
        Exit Sub

' Load errors are dropped silently. Captions after the failing step keep their designer text.
Dataset_Load_ERR:
        Exit Sub

    End Sub
    '=========================================================
    '
    Private Sub HLVR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles HLVR.Click
        ' Each click flips the divisor and swaps the caption. The Text2 handler is called directly
        ' so that Text1 shows the factor under the new divisor at once.
        If VrFlag = False Then
            HLVR.Text = My.Resources.str0424
            VrFlag = True
            'テキスト２の更新イベントを呼ぶ。
            Call Text2_TextChanged(Text2, New System.EventArgs())
        Else
            HLVR.Text = My.Resources.str0423
            VrFlag = False
            'テキスト２の更新イベントを呼ぶ。
            Call Text2_TextChanged(Text2, New System.EventArgs())
        End If
    End Sub
    '=========================================================
    '
    Private Sub Kitenpoint_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Kitenpoint.MouseDown
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        ' The option's position in the Kitenpoint control array, matching the value CatchFlag
        ' holds.
        Dim Index As Short = Kitenpoint.GetIndex(eventSender)

        CatchPoint = Index
        'UPGRADE_WARNING: オブジェクト EDrawObj.H_flag の既定プロパティを解決できませんでした。 クリックして詳細を表示
        If EDrawObj.H_flag = 1 Then
            'UPGRADE_ISSUE: オブジェクト EDrawObj.CatchFlag の既定プロパティを解決できませんでした。 クリックして詳細を表示
            EDrawObj.CatchFlag = CatchPoint
            CatchHosei()
        Else
            'UPGRADE_ISSUE: オブジェクト EDrawObj.CatchFlag の既定プロパティを解決できませんでした。 クリックして詳細を表示
            EDrawObj.CatchFlag = CatchPoint
            EditCatchHosei()
        End If

    End Sub
    '=========================================================
    '
    Private Sub Text1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
 Handles Text1.TextChanged
        Dim IValue As Short = 0

        If Text1.Text = "" Then
            Return
        End If

        ' Short.TryParse rejects decimals such as 1.5, and negative values are treated as
        ' unparsable too. Text that fails either test leaves the box alone while typing continues.
        Dim iTryPareRet As Boolean = Short.TryParse(Text1.Text, IValue)
        If iTryPareRet = True And IValue < 0 Then
            iTryPareRet = False
        End If

        If iTryPareRet = False Then
            '数値に変換できないので何もしない。
            '入力途中にエラーを出したくないためメッセージ挙動はなし
            Return
        End If

    End Sub
    '=========================================================
    'テキスト内容全選択
    Private Sub Text1_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter
        ' 選択ボタン押下のフォーカス取得と判断
        If MouseButtons <> System.Windows.Forms.MouseButtons.None Then
            bClickAllSelectFlag_Text1 = True
        Else
            Me.Text1.SelectAll()
        End If
    End Sub
    '=========================================================
    'テキスト内容全選択
    Private Sub Text1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles Text1.MouseDown
        If bClickAllSelectFlag_Text1 = True Then
            Me.Text1.SelectAll()
            bClickAllSelectFlag_Text1 = False
        End If
    End Sub
    '=========================================================
    'フォーカスが外れた時に空の場合は０をセットする
    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
Handles Text1.Leave
        Dim dTemp As Single
        Dim dRet As Boolean

        ' Empty text also fails TryParse, so leaving the box empty sets it to "0".
        dRet = Single.TryParse(Text1.Text, dTemp)

        '文字列の入っていないまたは数値に変換できない場合は０をセットする
        If dRet = False Then
            Text1.Text = "0"
        End If

    End Sub
    '=========================================================
    'TEXT2 の変更から倍率を計算する
    '
    'UPGRADE_WARNING: TextBox イベント Text2.Change には、パラメータの新しい動作があります。 クリックして詳細を表示 
    '
    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
Handles Text2.TextChanged
        Try
            Dim danzyou As Single
            Dim Dummy As Single
            Dim dRet As Boolean

            '何もなので何もしない
            If Text2.Text = "" Then
                Return
            End If

            '数値に変換できない場合はリターン
            dRet = Single.TryParse(Text2.Text, Dummy)
            If dRet = False Then
                Return
            End If

            ' Writing Text1 raises Text1_TextChanged, which makes no changes, so no loop occurs.
            ' For example, Text2 = 300 with yokohaba = 200 gives a factor of 1.5.
            If VrFlag = False Then
                'テキストボックス書き換えによるイベント発生は無視
                '前の行で設定後すぐに再取得にくるので値が崩れる可能性がある
                danzyou = Dummy / yokohaba
                Text1.Text = CStr(danzyou)
            Else
                danzyou = Dummy / tatehaba
                Text1.Text = CStr(danzyou)
            End If
        Catch ex As Exception
            '何もしない（入力中に表示が変わらないようにする）

        End Try
    End Sub
    '=========================================================
    'テキスト内容全選択
    Private Sub Text2_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Text2.Enter
        ' 選択ボタン押下のフォーカス取得と判断
        If MouseButtons <> System.Windows.Forms.MouseButtons.None Then
            bClickAllSelectFlag_Text2 = True
        Else
            Me.Text2.SelectAll()
        End If
    End Sub
    '=========================================================
    'テキスト内容全選択
    Private Sub Text2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) _
    Handles Text2.MouseDown
        If bClickAllSelectFlag_Text2 = True Then
            Me.Text2.SelectAll()
            bClickAllSelectFlag_Text2 = False
        End If
    End Sub
    '=========================================================
    'フォーカスが外れた時に空の場合は０をセットする
    Private Sub Text2_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
Handles Text2.Leave
        Dim dTemp As Single
        Dim dRet As Boolean

        ' This blanks nothing itself. It only replaces empty or non-numeric text with "0", which
        ' then runs Text2_TextChanged and sets Text1 to 0.
        dRet = Single.TryParse(Text2.Text, dTemp)

        '文字列の入っていないまたは数値に変換できない場合は０をセットする
        If dRet = False Then
            Text2.Text = "0"
        End If

    End Sub
End Class

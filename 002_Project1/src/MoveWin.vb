' Implements a two-click move of the current drawing's reference point. The first Edit_point1 call
' records the start point in P1x/P1y, saves the edit mode in CToken, sets CMode and switches
' EditMode to "K". While CMode is set, Drag_Draw draws a line from that point to the cursor. The
' second call shifts Kitenx/Kiteny of jele3(Eizumenid) by the distance moved, redraws and restores
' the mode. Catch_Shokika ends the command by restoring the mode and resetting CMode and Flag.
Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class MoveWin

    '**************************************************************************************
    '　　名称:移動
    '　機能説明:グラフィックデータの移動を行う
    '　戻り値:なし
    '　メソッド説明:
    '　機能説明:
    '**************************************************************************************

    'クラスのインスタンス作成
    Dim DataEdit As EditData

    Dim iEditType As Short     '編集タイプ
    ''' <summary>
    ''' Start point of the move, kept between the first and second click and used by Drag_Draw as
    ''' the line origin.
    ''' </summary>
    Dim P1x As Single          '基準x座標
    Dim P1y As Single          '基準y座標

    Public Mode As String 'モードタイプ
    ''' <summary>
    ''' Copied to EDrawObj.H_flag and used to choose the cleanup in Catch_Shokika, which then resets
    ''' it to 0.
    ''' </summary>
    Public Flag As Short       'キャッチフラグ

    ''' <summary>
    ''' True between the first and second click; Drag_Draw draws only while it is set.
    ''' </summary>
    Private CMode As Boolean   'コマンド接続状態

    '動作モード記録
    Private CToken As String

    '----------------------------------------------------------------------
    '　機能： イニシャライズ
    '　説明： 外部参照が可能なｲﾆｼｬﾗｲｽﾞ
    '　　　　 個別のｲﾆｼｬﾗｲｽﾞで必要とされる場合、実行ステートメントに追加する
    '
    '----------------------------------------------------------------------
    Sub New()
        'クラスのインスタンス作成
        DataEdit = New EditData

    End Sub

    '----------------------------------------------------------------------
    '　機能： イニシャライズ
    '　説明： 外部参照が可能なｲﾆｼｬﾗｲｽﾞ
    '　　　　 個別のｲﾆｼｬﾗｲｽﾞで必要とされる場合、実行ステートメントに追加する
    '
    '----------------------------------------------------------------------
    Public Sub Constracta()

        '内部クラスの個別イニシャライザを呼び出す。

        '編集イベントイニシャライザー
        DataEdit.Constracta()

    End Sub

    '************************************************************************
    '　機能： 情報設定　ダイアログ表示
    '　説明：
    '　戻り：
    '　備考：
    '**************************************************************************
    Public Sub ParamSet()

        'パラメータ設定
        DataSetKiten.Controls("kitenset").Enabled = False
        DataSetKiten.ShowDialog()
        DataSetKiten.Dispose()

    End Sub

    '************************************************************************
    '　機能：　ドラッグ中の線描画
    '　説明：
    '　戻り：
    '　備考：
    '**************************************************************************
    Public Sub Drag_Draw(ByRef X As Single, ByRef Y As Single, ByRef Shift As Short)

        ' Any error jumps to the exit label, so a failed preview draw ends silently.
        On Error GoTo Drag_Draw_Err

        If CMode Then

            '開始点が設定されていたら図形を描く
            Using dragPen As New System.Drawing.Pen(ColorTranslator.FromOle(0))
                ' Coordinates are converted from millimetres to pixels and rounded by adding 0.5
                ' before CInt; the end point's Y is measured up from the bottom edge of the client
                ' area.
                EDrawObjGraphic.DrawLine(dragPen, _
                    (CInt(0.5 + VB6Compatibility.ToPixelsX(P1x, VB6Compatibility.ScaleMode.Millimeters))), _
                    (CInt(0.5 + VB6Compatibility.ToPixelsY(P1y, VB6Compatibility.ScaleMode.Millimeters))), _
                    (CInt(0.5 + VB6Compatibility.ToPixelsX(X, VB6Compatibility.ScaleMode.Millimeters))), _
                    (CInt(0.5 + CInt(EDrawObj.ClientRectangle.Height) - _
                    (CInt(0.5 + VB6Compatibility.ToPixelsY(Y, VB6Compatibility.ScaleMode.Millimeters))))))
            End Using

        End If

Drag_Draw_Exit:

        Exit Sub

Drag_Draw_Err:
        GoTo Drag_Draw_Exit

    End Sub

    '************************************************************************
    '　機能： 直線　ポイント採取
    '　説明：
    '　戻り：
    '　備考：
    '************************************************************************
    Public Sub Edit_point1(ByRef DownX As Single, ByRef DownY As Single, ByRef Shift As Short)

        On Error GoTo Edit_point1_Err

        ' Mode is refreshed on every click, but it is saved to CToken only on the first click so
        ' it can be restored later.
        Mode = EditMode

        If CMode = False Then

            '初回開始
            If jele3(Eizumenid).Grid_Ctl Then
                ' When the drawing's Grid_Ctl is set, the point is passed by reference through
                ' MouseDWcrlM before it is stored.
                MouseDWcrlM(DownX, DownY) '座標コントロール
            End If

            '開始点の設定
            P1x = DownX
            P1y = DownY

            'モードを避難
            CToken = Mode

            '設定中にする
            CMode = True

            'LINE MODE MODE DIRECT
            EditMode = "K"

            ' Returning here makes the first click setup only; nothing moves until the second
            ' click.
            Exit Sub

        End If

        '終点のキャプチャ
        If jele3(Eizumenid).Grid_Ctl Then
            MouseDWcrlM(DownX, DownY) '座標コントロール
        End If

        'Clear and redraw
        Using clearGraphics As System.Drawing.Graphics = EDrawObj.CreateGraphics
            ' The surface is wiped white and the selection redrawn before the shifted data set is
            ' drawn, which also removes the preview line.
            clearGraphics.Clear(Color.White)
        End Using
        ReDrawSelect()
        Dim v As Single
        Dim w As Single
        ' Kitenx gains DownX - P1x while Kiteny loses DownY - P1y. For example, a start of (10,
        ' 20) and an end of (15, 25) raise Kitenx by 5 and lower Kiteny by 5.
        v = P1x - DownX                                       '基点座標
        jele3(Eizumenid).Kitenx = jele3(Eizumenid).Kitenx - v '偏差を加算
        w = DownY - P1y                                 '基点座標
        jele3(Eizumenid).Kiteny = jele3(Eizumenid).Kiteny - w  '偏差を加算

        'データセットを描く
        DrawDataSet()

        'モードを戻す
        EditMode = CToken

        ' Clearing CMode makes the next click start a new move.
        CMode = False

Escape_Edit_point1:
        Exit Sub

Edit_point1_Err:
        ' Errors are raised again to the caller with the same number.
        Err.Raise(Err.Number)
        Resume Escape_Edit_point1

    End Sub
    '************************************************************************
    '　機能：　ポリン　ポイント採取
    '　説明：
    '　戻り：
    '　備考：
    '************************************************************************
    Public Sub Edit_point2(ByRef DownX As Single, ByRef DownY As Single)

    End Sub

    '************************************************************************
    '　機能：　当りエリアの設定検索
    '　説明：
    '　戻り：
    '　備考：
    '************************************************************************
    Public Property EditType() As Short
        Get

        End Get
        Set(ByVal Value As Short)

        End Set
    End Property

    '************************************************************************
    '　機能：　コマンド後始末
    '　説明：
    '　戻り：
    '　備考：
    '************************************************************************
    Public Sub Catch_Shokika()

        '作業ウィンドウクリア
        Using clearGraphics As System.Drawing.Graphics = EDrawObj.CreateGraphics
            clearGraphics.Clear(Color.White)
        End Using
        EDrawObj.Cursor = MDIForm1.tempMouseIcon

        '編集データに比較用データポインタを設定
        E_DataEdit = EDrawObj.ECurrentOBJ

        '編集したオブジェクトポインタをクリア
        EDrawObj.ECurrentOBJ = Nothing

        'モードを戻す
        EditMode = CToken

        ' H_flag receives the flag before the switch. Flags 4 and 2 replace the restored cursor
        ' with a cross, and flag 10 with a non-empty restored mode calls KomentReNew(2) and
        ' E_DataEdit.komentout(16).
        EDrawObj.H_flag = Flag
        Select Case Flag
            Case 4, 2
                EDrawObj.Cursor = System.Windows.Forms.Cursors.Cross
            Case 10
                If EditMode <> "" Then
                    '注釈１～９を確定
                    KomentReNew((2))
                    E_DataEdit.komentout((16))
                End If
        End Select

        ' Resetting both leaves the object ready for the next command.
        CMode = False
        Flag = 0

    End Sub

    '************************************************************************
    '　機能：　シーク矩形描画
    '　説明：
    '　戻り：
    '　備考：
    '************************************************************************
    Public Sub SeekBox_draw(ByRef X As Single, ByRef Y As Single)


    End Sub

End Class

' Holds the shared state and routines for edit mode: the current selection (mini-record and group
' addresses), the selection and drawing extents, cursor positions and the edit object E_DataEdit.
' Drawing data lives in unmanaged memory as linked group, mini and element records reached from
' Etmemory(Eizumenid).Sog, and the extent routines walk that chain with GetGroup2, GetMim2 and
' GetEle2, adding OfsetX/OfsetY where they treat records of a real group. The view routines change
' the origin Kitenx/Kiteny or the scale SsRitu and then redraw through DrawDataSet, which
' refreshes rulers, colours, line data, the work-area frame and the grid in that order. WinCopy
' packs the selection into the TempBoad buffer with rebuilt links, and WinPast reads that buffer
' back into the current drawing through MemoryDataEdit. The menu routines switch toolbar items and
' menus to match whether a drawing is open and whether anything is selected.
Imports System.Runtime.InteropServices

Module Edit_m
    '===========================================================================
    '	モジュール名	: Edit_m
    '	機	能		: 編集データを管理する
    '	備	考		: 
    '---------------------------------------------------------------------------
    '	履	歴		: 1997.07.22(Tue)
    '===========================================================================

    Public Const BaseRad As Single = 0.7853982 '基点作成時の選択角度
    ''' <summary>
    ''' Name length limit; CheckNameText takes its limit as a parameter rather than reading this
    ''' constant, so it applies only where a caller passes it in.
    ''' </summary>
    Public Const MAXNAMETEXT As Short = 100 ' テキスト最大文字数

    Public Const kPanelSize As Single = 5

    Public HoseiX As Single
    Public HoseiY As Single
    Public MouseMoveX As Single
    Public MouseMoveY As Single
    ''' <summary>
    ''' Mouse-down point in screen millimetres measured from the top-left, as MouseDWcrl reads it:
    ''' that routine flips Y against the canvas height and overwrites both fields with the
    ''' grid-snapped point.
    ''' </summary>
    Public Mouse_DownX As Single
    Public Mouse_DownY As Single

    ''' <summary>
    ''' Addresses of selected mini records. Slot 0 is never filled: entries run from 1 to SeekCount,
    ''' and an upper bound of 0 is the test DeleteEle, Edit_Set and CheckSeekCatchDataUiType use for
    ''' an empty selection.
    ''' </summary>
    Public SeekCatchdata(0) As IntPtr                            '選択要素アドレス
    Public SeekCount As Integer
    ''' <summary>
    ''' Addresses of selected group records, read from 1 to SeekCountGroup; as with SeekCatchdata,
    ''' an upper bound of 0 counts as no group selected.
    ''' </summary>
    Public SeekCatchGroup(0) As IntPtr                           '選択グループアドレス
    Public SeekCountGroup As Integer
    Public SetPointerData() As IntPtr
    Public SetPointerCount As Integer
    Public SetPointerEle() As IntPtr
    Public SetPointerEleCount As Integer
    Public SeekEleBuff() As Integer                             '選択済み要素のアドレス等一時格納用
    Public SetcountEBuff As Integer
    ''' <summary>
    ''' WinCopy resizes this to SeekCount + 1 slots and stores SeekCount in SeekcountSbuff without
    ''' filling the slots.
    ''' </summary>
    Public SeekShapeBuff() As Integer                           '選択済み要素のアドレス等一時格納用
    Public SeekcountSbuff As Integer
    Public SeekGroupBuff() As Integer                           '選択済み要素のアドレス等一時格納用
    Public SeekcountGbuff As Integer

    ''' <summary>
    ''' Pairs a source group's first mini address with where WinCopy placed its copy in TempBoad, so
    ''' a later group whose chain starts at the same address is linked to the existing copy instead
    ''' of being copied again.
    ''' </summary>
    Public Structure TReadShapeSumi
        Dim ReadAdressSumi As IntPtr                            '読み込み済みアドレス格納変数
        Dim ReadShapeStart As IntPtr                            '読み込み済み要素の開始アドレス
    End Structure

    'X座標位置要素情報
    Public LineEleInfo As New List(Of EleXpositionAddress) '単線要素の座標情報リスト
    Public DoubleLineEleInfo As New List(Of EleXpositionAddress) '複線要素の座標情報リスト
    ''' <summary>
    ''' X-extent of one element together with the addresses of its mini and element records and its
    ''' layer, the entry type of LineEleInfo and DoubleLineEleInfo.
    ''' </summary>
    Public Structure EleXpositionAddress
        Dim startX As Single '開始X座標
        Dim endX As Single 'X座標終了位置
        Dim MimAddress As IntPtr 'ミニデータのアドレス
        Dim EleAddress As IntPtr '要素データのアドレス
        Dim layerID As Short 'レイヤーID
        ''' <summary>
        ''' Zeroes every field so one value can be reused; a freshly declared structure already
        ''' starts with these zero values.
        ''' </summary>
        Public Sub Initialize()
            Me.startX = 0
            Me.endX = 0
            Me.MimAddress = 0
            Me.EleAddress = 0
            Me.layerID = 0
        End Sub
    End Structure

    ''' <summary>
    ''' ViewMenuSet sets this to 1 when the edit state H_flag is 16; nothing in this module clears
    ''' it.
    ''' </summary>
    Public SetPointerFlag As Short                              '削除フラグ１．削除　他０

    ''' <summary>
    ''' One flag per element kind, used by CheckSeekCatchDataUiType both as the filter to look for
    ''' and as the result; uiType 1 to 7 map to Line, Arc, Circle, Ellipse, Spline (both 5 and 6)
    ''' and Text.
    ''' </summary>
    Public Structure TuiTypeData
        Dim Line As Boolean
        Dim Arc As Boolean
        Dim Circle As Boolean
        Dim Ellipse As Boolean
        Dim Spline As Boolean
        Dim Text As Boolean
    End Structure

    ''' <summary>
    ''' Copy of the grid-snap setting Grid_Ctl, refreshed by MouseDWcrl on each call.
    ''' </summary>
    Private Glid_Flag As Boolean                                'グリットコントロール情報変数1997/10/25
    ''' <summary>
    ''' Declared As Object so it can hold either an EditData or a ViewWin; members such as Delete,
    ''' Catch_Shokika, komentout, Flag and Mode are reached by late binding, so whichever type is
    ''' held must provide the member called or the call fails at run time.
    ''' </summary>
    Public E_DataEdit As Object                                 '編集用オブジェクト

    ''' <summary>
    ''' Checked by DeleteEle after the delete: when True the edit object is released and replaced a
    ''' second time; GlobalIni and DeleteEle reset it to False.
    ''' </summary>
    Public ShokikaFlag As Boolean                               '初期化制御フラグ
    Public TextData() As String

    Public TextCurX As Single
    Public TextCurY As Single
    Public TextCurX1 As Single
    Public TextCurY1 As Single
    Public TextCurRitu As Single
    Public KomentFont As Integer

    ''' <summary>
    ''' Extents of the current selection in drawing units, filled by SeekCatchMinimam;
    ''' CheckSelectBox treats ESeekminix and ESeekmaxx both 0 as no box.
    ''' </summary>
    Public ESeekmaxx As Single
    Public ESeekminix As Single
    Public ESeekminiy As Single
    Public ESeekmaxy As Single
    Public EditMode As String

    ''' <summary>
    ''' CheckSelectBox hit-tests only while this is 0.
    ''' </summary>
    Public EShift As Short
    Public Seekflag As Boolean

    ''' <summary>
    ''' Validates a name and reports the first failing rule as a code, checked in this order: null
    ''' or empty, blank after removing spaces, forbidden character, too long. Because the character
    ''' check comes first, an over-long name containing a comma returns 2, not 3. For example, with
    ''' maxCount 5, "   " gives 1, "a/b" gives 2, "abcdef" gives 3 and "ab c" gives 0.
    ''' </summary>
    Public Function CheckNameText(ByVal text As String, ByVal maxCount As Short) As Short
        '========================================================================
        '	機	能	:	名称文字列が使用可能かを検査する
        '	引	数	:	text		検査する文字列
        '			:	maxCount	最大文字数
        '	戻り値	:	0 正常　1 空文字　2 使用できない文字あり　3 文字数超過
        '========================================================================
        '	■変数定義
        Dim result As Short = 1
        Dim checkText As String
        '========================================================================
        '	処理
        '------------------------------------------------------------------------
        If text Is Nothing OrElse text = "" Then
            Return result
        End If

        '空白のみの文字列は空文字とみなす
        checkText = Replace(text, Space(1), String.Empty)
        checkText = Replace(checkText, "　", String.Empty)
        If checkText Is Nothing OrElse checkText = "" Then
            Return result
        End If

        result = 2
        ' Any one of these characters, the Japanese comma included, rejects the name; the test
        ' runs on the original text, not on checkText.
        If text.Contains(",") OrElse text.Contains(":") OrElse text.Contains("<") OrElse text.Contains(">") OrElse _
           text.Contains("/") OrElse text.Contains("\") OrElse text.Contains("""") OrElse text.Contains(";") OrElse _
           text.Contains("?") OrElse text.Contains("*") OrElse text.Contains("|") OrElse text.Contains("=") OrElse _
           text.Contains("'") OrElse text.Contains("、") Then
            Return result
        End If

        result = 3
        ' Length counts UTF-16 code units, so a character outside the Basic Multilingual Plane
        ' counts as two; text exactly at the limit passes, only longer text fails.
        If text.Length > maxCount Then
            Return result
        End If

        result = 0
        Return result
    End Function

    ''' <summary>
    ''' Syncs the work-area toolbar button and menu text with the current drawing's WK_Flag, then
    ''' calls MenueSet when the drawing has a group chain (Sog non-zero) and MenueDim when it has
    ''' none. WinPast calls it after pasting so the menus follow the new data.
    ''' </summary>
    Public Sub BottanSet()
        '========================================================================
        '	機	能	:	編集データによりボタン、メニューを復帰する
        '	備	考	:	0では戻さない フォームオブジェクトをアクティブにする
        '------------------------------------------------------------------------
        '	履	歴	:	1997/10/09	(Thu)
        '========================================================================
        '	変数定義
        '========================================================================
        '	処理
        '------------------------------------------------------------------------
        If jele3(Eizumenid).WK_Flag Then
            ' A non-zero WK_Flag means a work area is active; each branch picks the resource texts
            ' for that state.
            MDIForm1.Toolbar1.Items("Swark").ToolTipText = My.Resources.str0653
            MDIForm1.wark_view_menu.Text = My.Resources.str0654
        Else
            MDIForm1.Toolbar1.Items("Swark").ToolTipText = My.Resources.str0203
            MDIForm1.wark_view_menu.Text = My.Resources.str0151
        End If

        If Not Etmemory(Eizumenid).Sog.Equals(IntPtr.Zero) Then
            MenueSet()
        Else
            MenueDim()
        End If
    End Sub

    ''' <summary>
    ''' Reports whether a point lies strictly inside the selection extents. The point is taken to
    ''' drawing units by subtracting the origin and multiplying by SsRitu, the scale the extents
    ''' from SeekCatchMinimam are compared in. With Kitenx 10, SsRitu 2 and X 15 the test value is
    ''' 10, inside extents 5 to 20; a value equal to an edge counts as outside. X and Y are ByRef
    ''' but never changed.
    ''' </summary>
    Public Function CheckSelectBox(ByRef X As Single, ByRef Y As Single) As Boolean
        '========================================================================
        '	機	能	:	選択枠内にこの点があるかを検査し、あればTRUE
        '	引	数	:	X	値	選択対象X座標
        '			:	Y	値	選択対象Y座標
        '	戻り値	:	対象点があればTRUE
        '	備	考	:	
        '------------------------------------------------------------------------
        '	履	歴	:	1997/9/16   (Tue)	
        '========================================================================
        '	■変数定義
        Dim CheckFlag As Boolean = False            '戻り値（初期値FALSE）
        '========================================================================
        '	処理
        If EShift = 0 Then
            ' Both X extents at 0 is the state SeekCatchMinimam starts from and keeps when it
            ' finds nothing, so no point can match.
            If ESeekminix = 0 And ESeekmaxx = 0 Then Return CheckFlag

            ' Unlike MouseDWcrl, no canvas-height flip is applied to Y here; Y is only offset by
            ' Kiteny and scaled.
            If ESeekminix < (X - jele3(Eizumenid).Kitenx) * SsRitu Then
                If ESeekminiy < (Y - jele3(Eizumenid).Kiteny) * SsRitu Then
                    If ESeekmaxx > (X - jele3(Eizumenid).Kitenx) * SsRitu Then
                        If ESeekmaxy > (Y - jele3(Eizumenid).Kiteny) * SsRitu Then
                            CheckFlag = True
                        End If
                    End If
                End If

            End If
        End If

        Return CheckFlag
    End Function

    ''' <summary>
    ''' Deletes the selection through a freshly created EditData. With nothing selected (both
    ''' address arrays at upper bound 0) it shows a message and returns; otherwise the current edit
    ''' object is released, replaced, told to Delete, and the canvas invalidated.
    ''' </summary>
    Public Sub DeleteEle()
        '========================================================================
        '	機	能	:	選択対象の要素を削除する
        '	備	考	:	
        '	拡	張	:
        '------------------------------------------------------------------------
        '	履	歴	:	1997/10/07	(Tue)
        '========================================================================
        '	変数定義

        '========================================================================
        '	処理
        '------------------------------------------------------------------------

        If UBound(SeekCatchdata) = 0 And UBound(SeekCatchGroup) = 0 Then
            MsgBox(My.Resources.str1009)
            Exit Sub
        Else
            '１．データを一時中断
            ReleaseEditData()
            '２．編集オブジェクトを生成
            E_DataEdit = New EditData

            '３．選択対象に含まれている要素を削除(編集オブジェクト内で処理)
            E_DataEdit.Delete()

            '４．データを復帰
            EDrawObj.Invalidate(False)

            ' ShokikaFlag is read after Delete has run, so it reflects anything the delete set;
            ' when True the object is released and replaced once more and the flag cleared, so a
            ' fresh EditData is left in E_DataEdit either way.
            If ShokikaFlag = True Then
                '５．編集オブジェクトを解放（なら解放しない）
                ReleaseEditData()

                E_DataEdit = New EditData

                ShokikaFlag = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shared redraw sequence after any view change: rulers, colours, invalidate, reload line data
    ''' at the current SsRitu, draw the work-area frame, and dot the grid only when Grid_ONOFF is
    ''' set. Move_RL, Move_UD, the zoom routines and WK_Draw all finish through here, so a change to
    ''' this order affects every one of them.
    ''' </summary>
    Public Sub DrawDataSet()
        '========================================================================
        '	機	能	:	編集中に再描画する際に呼ばれる共通部分
        '	備	考	:	
        '------------------------------------------------------------------------
        '	履	歴	:	1997/10/24	(Fri)
        '========================================================================
        '	■変数定義
        '========================================================================
        '	処理
        '------------------------------------------------------------------------
        Call RulerDraw1()               'ルーラー再描画
        Call SetFigColor()              '各オブジェクトの色を設定

        EDrawObj.Invalidate(False)

        Dataread2.Mread2(Eizumenid, SsRitu)         '線情報のセット

        ' False draws the frame in its own colour; WK_Kaijo passes True to paint over it in the
        ' background colour.
        Call WK_Box(False)

        ' Grid_Load is reached from here only with the grid on, so the dots it draws for this call
        ' are black.
        If jele3(Eizumenid).Grid_ONOFF Then Call Grid_Load()
    End Sub

    ''' <summary>
    ''' Enters edit mode for the current selection. With any element or group selected, the edit
    ''' state is reset, the selection menus enabled, the status text set and the selection extents
    ''' computed by SeekCatchMinimam. With nothing selected, or if any of those steps raises an
    ''' error, control falls to ResetSelect.
    ''' </summary>
    Public Sub E_Edit()
        '========================================================================
        '	機	能	:	コントロール名をEDrawObjに統一　1997/10/01
        '	処理説明	:	1．図形データ用＝EDrawObj.H_flag
        '			:	2．指定されたオブジェクトをＩＮステータスにする
        '			:	3．図形データに影響のない各要素をSEAL（固定）する
        '			:	4．図形データのPic_Issue(10)を１にする
        '			:	5．ソフトの状態を以下のステータスへくくくくく編集中

        '	備	考	:	編集に入る前に一般入力等を終了し図形データの確定を行う
        '	関	数	:	1．共通部分ルーチンのコール
        '------------------------------------------------------------------------
        '	履	歴	:	1997/10/01
        '========================================================================
        On Error GoTo ResetSelect

        ' Or, so either kind of selection counts; the Exit Sub below keeps the reset from running
        ' on success.
        If UBound(SeekCatchdata) <> 0 Or UBound(SeekCatchGroup) <> 0 Then

            EDrawObj.H_flag = 0 '軌跡＜－０（初期化）

            Call MenuSet()

            MDIForm1.toolStripStatusLabel2.Text = My.Resources.str1130

            ' Fills ESeekminix to ESeekmaxy, which CheckSelectBox then uses for hit tests.
            Call SeekCatchMinimam()

            Exit Sub
        End If

' Reached both when nothing is selected and through On Error; only the element selection is
' cleared here, while SeekCatchGroup and SeekCountGroup keep their values.
ResetSelect:
        MDIForm1.toolStripStatusLabel2.Text = ""

        SeekCount = 0
        ReDim SeekCatchdata(0)
        SeekCatchdata(0) = IntPtr.Zero

        ' The work-area size and origin reset here go to jele3(0), not to jele3(Eizumenid).
        jele3(0).WK_HL = 0.0#
        jele3(0).WK_VR = 0.0#
        jele3(0).Kitenx = 0.0#
        jele3(0).Kiteny = 0.0#

        Call Shokika1()

    End Sub

    ''' <summary>
    ''' Disables file, view and edit commands and enables only ToggleSet, then resets memory control
    ''' with ShokiSettei and sets Eizumenid to 0; NewEdit treats Eizumenid 0 as no open drawing and
    ''' does nothing.
    ''' </summary>
    Public Sub Edit_off()
        With MDIForm1
            .Toolbar1.Refresh()
            .Toolbar1.Items("Sdopen").Enabled = False
            .Toolbar1.Items("Shopen").Enabled = False
            .Toolbar1.Items("Ssave").Enabled = False
            .Toolbar1.Items("Szoomp").Enabled = False
            .Toolbar1.Items("Szoomm").Enabled = False
            .Toolbar1.Items("Szoome").Enabled = False
            .Toolbar1.Items("Szoomw").Enabled = False
            .Toolbar1.Items("Smove").Enabled = False
            .Toolbar1.Items("Past").Enabled = False
            .Toolbar1.Items("Cmove").Enabled = False
            .Toolbar1.Items("Ccopy").Enabled = False
            .Toolbar1.Items("Ckaiten").Enabled = False
            .Toolbar1.Items("Cmirror").Enabled = False
            .Toolbar1.Items("Cen").Enabled = False
            .Toolbar1.Items("Chaichi").Enabled = False
            .Toolbar1.Items("Cgroup").Enabled = False
            .Toolbar1.Items("Cgroupdel").Enabled = False
            .Toolbar1.Items("Ckoment").Enabled = False
            .Toolbar1.Items("Cplot").Enabled = False
            .Toolbar1.Items("Swark").Enabled = False
            .Toolbar1.Items("Tombo").Enabled = False
            ' ToggleSet is the one item enabled here; Edit_on disables it again.
            .Toolbar1.Items("ToggleSet").Enabled = True

            .readplas_mimakifile_menu.Enabled = False

            .print_file_menu.Enabled = False

            .zoomup_view_menu.Enabled = False
            .zoomdown_view_menu.Enabled = False
            .all_view_menu.Enabled = False

            .overwrite_file_menu.Enabled = False
            .writenew_file_menu.Enabled = False
        End With

        'メモリデータコントロール関数初期化
        ShokiSettei()

        ' From here on, every routine that indexes jele3, Etmemory or UNewfig by Eizumenid reads
        ' entry 0.
        Eizumenid = 0
    End Sub

    ''' <summary>
    ''' Shows the select-figure prompt for operation M and returns True, or shows a selection error
    ''' and returns False when neither an element nor a group is selected.
    ''' </summary>
    Public Function Edit_Set(ByVal M As String) As Boolean
        '========================================================================
        '	機	能	: 	ＥＤＩＴオブジェクトの図形を選択するようステータス表示する
        '	引	数	:	値	引渡し変数名　値の説明
        '	戻り値	:	正常終了／TRUE
        '			:	エラー／FALSE
        '	備	考	:	選択済みの図形がある場合この関数は実行しない
        '	関	数	:	なし
        '------------------------------------------------------------------------
        '	履	歴	:	1997/10/24
        '========================================================================
        '	■変数定義
        Dim Mesege As String
        Dim Mode As Short
        '========================================================================
        '	処理
        '------------------------------------------------------------------------


        If UBound(SeekCatchdata) = 0 And UBound(SeekCatchGroup) = 0 Then
            MsgBox(My.Resources.str1009)      '選択エラー
            Edit_Set = False
            Exit Function
        End If

        Mode = 1
        'ステータスバーにメッセージ表示
        Mesege = My.Resources.str1131
        ' The resource text carries a %str marker that is replaced by M; String.Replace is
        ' case-sensitive, so the marker has to match exactly.
        Mesege = Mesege.Replace("%str", M)
        MDIForm1.toolStripStatusLabel2.Text = Mesege
        Edit_Set = True
    End Function

    ''' <summary>
    ''' Enables file, view and configuration commands for an open drawing and disables ToggleSet,
    ''' then calls MenuUNSet so the selection-only commands start disabled until E_Edit turns them
    ''' on through MenuSet.
    ''' </summary>
    Public Sub Edit_on()
        '========================================================================
        '	機	能	:	メニュー初期設定　１
        '	備	考	:	
        '------------------------------------------------------------------------
        '	履	歴	:	1997/07/22	(Tue)
        '========================================================================
        '	変数定義
        '========================================================================
        '	処理
        '------------------------------------------------------------------------

        'メニューのイネーブル制御

        With MDIForm1
            .Toolbar1.Refresh()
            .Toolbar1.Items("Snew").Enabled = True
            .Toolbar1.Items("Sdopen").Enabled = True
            .Toolbar1.Items("Shopen").Enabled = True
            .Toolbar1.Items("Smopen").Enabled = True
            .Toolbar1.Items("Ssave").Enabled = True
            .Toolbar1.Items("Szoomp").Enabled = True
            .Toolbar1.Items("Szoomm").Enabled = True
            .Toolbar1.Items("Szoome").Enabled = True
            .Toolbar1.Items("Szoomw").Enabled = True
            .Toolbar1.Items("Smove").Enabled = True
            ' Paste is offered only when WinCopy has left data in TempBoad, shown by a non-zero
            ' Sog.
            If Not (TempBoad.Sog.Equals(IntPtr.Zero)) Then
                .Toolbar1.Items("Past").Enabled = True
            Else
                .Toolbar1.Items("Past").Enabled = False
            End If
            .Toolbar1.Items("Ckoment").Enabled = True
            .Toolbar1.Items("Swark").Enabled = True
            .Toolbar1.Items("Tombo").Enabled = True

            .Toolbar1.Items("ToggleSet").Enabled = False

            .edit_menu.Enabled = True
            .read_file_menu.Enabled = True
            .read_hpgl_menu.Enabled = True
            .read_mimakifile_menu.Enabled = True
            .close_file_menu.Enabled = True

            .readplas_mimakifile_menu.Enabled = True

            .print_file_menu.Enabled = True
            .view_menu.Enabled = True
            .out_menu.Enabled = True
            .wark_view_menu.Enabled = True
            .tombo_recognition_menu.Enabled = True
            .cutenv_config_menu.Enabled = True

            'VRPUB-422
            bOpenWindow = True

            ' vbTextCompare makes the prefix test case-insensitive, so "CFS" matches as well;
            ' nothing in this module disables this menu again.
            If StrComp(Left(INIFileData.Plotter.UsePlotter, 3), "cfs", vbTextCompare) = 0 Then
                .henshin_config_menu.Enabled = True
            End If

            .fig_config_menu.Enabled = True
            .DBprint_config_menu.Enabled = True

            .window.Enabled = True
            .zoomup_view_menu.Enabled = True
            .zoomdown_view_menu.Enabled = True
            .all_view_menu.Enabled = True
            .overwrite_file_menu.Enabled = True
            .writenew_file_menu.Enabled = True
            .LayerSetting_config_menu.Enabled = True

            .toggle_setting_menu.Enabled = False
        End With
        Call MenuUNSet()

    End Sub

    ''' <summary>
    ''' Shifts the element held in Databuff1 by (Hx, Hy) in place; writing it back to memory is left
    ''' to the caller. uiType 3, 4 and 7, which CheckSeekCatchDataUiType maps to circle, ellipse and
    ''' text, have only their first point moved; every other type also moves the second point and
    ''' the Reserve(0)/Reserve(1) pair.
    ''' </summary>
    Public Sub EleDataChange(ByRef Hx As Single, ByRef Hy As Single)
        '========================================================================
        '	機	能	:	バッファーにあるデータの変更　位置値変更
        '	引	数	:	値	引渡し変数名　値の説明
        '			:		移動距離
        '	戻り値	:
        '	備	考	:
        '	拡	張	:	データバッファー１をバッファーとし使用
        '------------------------------------------------------------------------
        '	履	歴	:	1997/12/04	(Thu)	'CHANGE 複写時の変更対応
        '========================================================================
        '	変数定義
        '========================================================================
        '	処理
        '------------------------------------------------------------------------
        If Databuff1.uiType = 3 Then
            Databuff1.X1 = Databuff1.X1 + Hx '１・２点目のデータをセット
            Databuff1.Y1 = Databuff1.Y1 + Hy
        ElseIf Databuff1.uiType = 4 Then
            Databuff1.X1 = Databuff1.X1 + Hx '１・２点目のデータをセット
            Databuff1.Y1 = Databuff1.Y1 + Hy
        ElseIf Databuff1.uiType = 7 Then
            Databuff1.X1 = Databuff1.X1 + Hx '１・２点目のデータをセット
            Databuff1.Y1 = Databuff1.Y1 + Hy
        Else
            ' Example: a line from (10, 10) to (20, 10) with Hx 5 and Hy -2 becomes (15, 8) to
            ' (25, 8), and Reserve(0)/Reserve(1) shift by the same 5 and -2.
            Databuff1.X1 = Databuff1.X1 + Hx '１・２点目のデータをセット
            Databuff1.Y1 = Databuff1.Y1 + Hy
            Databuff1.X2 = Databuff1.X2 + Hx
            Databuff1.Y2 = Databuff1.Y2 + Hy


            Databuff1.Reserve(0) = Databuff1.Reserve(0) + Hx

            Databuff1.Reserve(1) = Databuff1.Reserve(1) + Hy


        End If

    End Sub

    ''' <summary>
    ''' Resets the edit object: Catch_Shokika is called on the current E_DataEdit (twice when H_flag
    ''' is 9), the object is released and replaced by a new EditData, and ShokikaFlag is cleared.
    ''' Both branches end in the same state. E_DataEdit must already hold an object, since
    ''' Catch_Shokika is called on it before it is replaced and no error handler is set.
    ''' </summary>
    Public Sub GlobalIni()
        '========================================================================
        '	機	能	:	EDITモード中のクリア
        '	引	数	:	値	引渡し変数名　値の説明
        '	戻り値	:
        '	備	考	:	
        '	拡	張	:
        '------------------------------------------------------------------------
        '	履	歴	:	1997/09/24	(Wed)
        '========================================================================
        '	変数定義
        '========================================================================
        '	処理
        '------------------------------------------------------------------------
        If EDrawObj.H_flag <> 9 Then
            E_DataEdit.Catch_Shokika()
            ReleaseEditData()

            E_DataEdit = New EditData

            ShokikaFlag = False
            Exit Sub
        Else
            E_DataEdit.Catch_Shokika()
            E_DataEdit.Catch_Shokika()
            ReleaseEditData()

            E_DataEdit = New EditData

            ShokikaFlag = False
        End If


    End Sub

    ''' <summary>
    ''' Dots the grid onto the canvas, one pixel per intersection. The screen spacing is
    ''' G_SpanX/G_SpanY divided by SsRitu, and nothing is drawn when either step is under 5 mm; the
    ''' jump to GridError then only disposes the brush. Rows start at the bottom of the panel, and
    ''' the first column and row are offset so the dots line up with the drawing origin.
    ''' </summary>
    Public Sub Grid_Load()
        '========================================================================
        '	機	能	:	描画部にグリットを点描
        '	備	考	:
        '	拡	張	:	
        '------------------------------------------------------------------------
        '	履	歴	:	1997/11/22	(Sat)
        '========================================================================
        '	変数定義
        Dim GridBlack As SolidBrush = New SolidBrush(Color.Black)
        '========================================================================
        '	処理
        '------------------------------------------------------------------------

        Dim X_Grid As Single
        Dim Y_Grid As Single
        Dim Panel_X As Integer
        Dim Panel_Y As Integer
        Dim I_X1 As Single
        Dim I_Y1 As Single
        Dim X_Ptn As Short
        Dim Y_Ptn As Short
        Dim Lwide_Max As Single
        Dim LHight_AX As Single
        '画面幅と画面の高さミリ単位で求める
        Dim X_Max As Single = CSng(VB6Compatibility.FromPixelsX(UNewfig(Eizumenid).ClientRectangle.Width, VB6Compatibility.ScaleMode.Millimeters))
        Dim Y_Max As Single = CSng(VB6Compatibility.FromPixelsY(UNewfig(Eizumenid).ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters))
        On Error GoTo GridError
        Call UNewfig(Eizumenid).Refresh()         '描画更新
        ' Dividing by SsRitu turns drawing units into screen millimetres: G_SpanX 20 at SsRitu 2
        ' gives a 10 mm step.
        X_Grid = jele3(Eizumenid).G_SpanX / SsRitu
        Y_Grid = jele3(Eizumenid).G_SpanY / SsRitu
        If X_Grid < 5 Or Y_Grid < 5 Then GoTo GridError
        '余白を計算
        I_X1 = jele3(Eizumenid).Kitenx - Int(jele3(Eizumenid).Kitenx / X_Grid) * X_Grid
        I_Y1 = jele3(Eizumenid).Kiteny - Int(jele3(Eizumenid).Kiteny / Y_Grid) * Y_Grid
        ' グリッド点の色を設定
        If jele3(Eizumenid).Grid_ONOFF Then
            GridBlack.Color = Color.Black
        Else
            GridBlack.Color = Color.White
        End If
        ' The column step is X_Grid; Lwide_Max is the height of the current row above the bottom
        ' edge, starting at 0. Panel_X and Panel_Y below count the columns and rows that cover the
        ' panel, rounded by CInt to the nearest whole number with halves going to even.
        LHight_AX = X_Grid '１行目
        Lwide_Max = 0
        '１行の個数を求める
        Panel_X = CInt(X_Max / X_Grid + 1)
        '行数を計算
        Panel_Y = CInt(Y_Max / Y_Grid + 1)
        ' Origin dot of the bottom row. Y is measured from the bottom (Y_Max minus the offset)
        ' because screen pixels grow downward.
        EDrawObjGraphic.FillRectangle(GridBlack, CInt(VB6Compatibility.ToPixelsX(I_X1, VB6Compatibility.ScaleMode.Millimeters)), CInt(VB6Compatibility.ToPixelsY(Y_Max - I_Y1, VB6Compatibility.ScaleMode.Millimeters)), 1, 1)
        'グリッドを作成（１行目）
        '-------------------------------------------------------------------
        For Y_Ptn = 1 To Panel_Y
            For X_Ptn = 0 To Panel_X
                EDrawObjGraphic.FillRectangle(GridBlack, CInt(VB6Compatibility.ToPixelsX(I_X1 + LHight_AX * (X_Ptn + 1), VB6Compatibility.ScaleMode.Millimeters)), CInt(VB6Compatibility.ToPixelsY(Y_Max - Lwide_Max - I_Y1, VB6Compatibility.ScaleMode.Millimeters)), 1, 1)

            Next
            X_Ptn = 0
            Lwide_Max = Y_Grid * Y_Ptn
            EDrawObjGraphic.FillRectangle(GridBlack, CInt(VB6Compatibility.ToPixelsX(I_X1, VB6Compatibility.ScaleMode.Millimeters)), CInt(VB6Compatibility.ToPixelsY(Y_Max - Lwide_Max - I_Y1, VB6Compatibility.ScaleMode.Millimeters)), 1, 1)
        Next Y_Ptn
        ' The figure pen is set back to the foreground colour and LineBox refreshed after the dots
        ' are drawn.
        UNewfig(Eizumenid).drawPen.Color = UNewfig(Eizumenid).ForeColor
        UNewfig(Eizumenid).LineBox.Refresh()
' Both the normal path and any error land here, so the brush is disposed either way.
GridError:
        GridBlack.Dispose()
    End Sub

    ''' <summary>
    ''' Enables the cut, copy, move, rotate, mirror, enlarge, delete, group and layer-move commands;
    ''' MenuUNSet disables the same set, so an item added to one list needs the matching line in the
    ''' other. E_Edit calls this once a selection exists.
    ''' </summary>
    Public Sub MenuSet()
        '========================================================================
        '	機	能	:	カット選択が入ったときのメニューの状態設定
        '	引	数	:	
        '	戻り値	:	
        '	備	考	:	
        '------------------------------------------------------------------------
        '	履	歴	:	 1999/02/18
        '========================================================================
        '	処理
        '------------------------------------------------------------------------

        With MDIForm1
            .Toolbar1.Items("Cut").Enabled = True
            .Toolbar1.Items("Copy").Enabled = True
            .Toolbar1.Items("Cmove").Enabled = True
            .Toolbar1.Items("Ccopy").Enabled = True
            .Toolbar1.Items("Ckaiten").Enabled = True
            .Toolbar1.Items("Cmirror").Enabled = True
            .Toolbar1.Items("Cen").Enabled = True
            .Toolbar1.Items("Cgroup").Enabled = True
            .Toolbar1.Items("Cgroupdel").Enabled = True

            .move_edit_menu.Enabled = True
            .cut_edit_menu.Enabled = True
            .wincopy_edit_menu.Enabled = True
            .copy_edit_menu.Enabled = True
            .copyUnLink_edit_menu.Enabled = True
            .rotate_move_edit_menu.Enabled = True
            .mirror_edit_menu.Enabled = True
            .enlarge_edit_menu.Enabled = True
            .delete_edit_menu.Enabled = True

            .group_edit_menu.Enabled = True
            .groupDel_edit_menu.Enabled = True

            .LayerMove_edit_menu.Enabled = True
        End With

    End Sub

    ''' <summary>
    ''' Disables exactly the items MenuSet enables; Edit_on calls it so a newly opened drawing
    ''' starts with no selection commands.
    ''' </summary>
    Public Sub MenuUNSet()
        '========================================================================
        '	機	能	:	カット選択が入ったときのメニューの状態設定
        '	引	数	:	
        '	戻り値	:	
        '	備	考	:	
        '------------------------------------------------------------------------
        '	履	歴	:	 1999/02/18
        '========================================================================
        '	処理
        '------------------------------------------------------------------------

        With MDIForm1
            .Toolbar1.Items("Cut").Enabled = False
            .Toolbar1.Items("Copy").Enabled = False
            .Toolbar1.Items("Cmove").Enabled = False
            .Toolbar1.Items("Ccopy").Enabled = False
            .Toolbar1.Items("Ckaiten").Enabled = False
            .Toolbar1.Items("Cmirror").Enabled = False
            .Toolbar1.Items("Cen").Enabled = False
            .Toolbar1.Items("Cgroup").Enabled = False
            .Toolbar1.Items("Cgroupdel").Enabled = False

            .move_edit_menu.Enabled = False
            .cut_edit_menu.Enabled = False
            .wincopy_edit_menu.Enabled = False
            .copy_edit_menu.Enabled = False
            .copyUnLink_edit_menu.Enabled = False
            .rotate_move_edit_menu.Enabled = False
            .mirror_edit_menu.Enabled = False
            .enlarge_edit_menu.Enabled = False
            .delete_edit_menu.Enabled = False

            .group_edit_menu.Enabled = False
            .groupDel_edit_menu.Enabled = False

            .LayerMove_edit_menu.Enabled = False
        End With

    End Sub

    ''' <summary>
    ''' Snaps Mouse_DownX/Mouse_DownY in place to the nearest grid intersection when grid snapping
    ''' (Grid_Ctl) is on and both spans are at least 1. The point is taken to drawing units with Y
    ''' measured up from the canvas bottom, rounded on each axis, and converted back. Any error
    ''' jumps to GridError and leaves the point as it was, or with only X updated if X was already
    ''' written.
    ''' </summary>
    Public Sub MouseDWcrl()
        '========================================================================
        '	機	能	:	MOUSEにてのグリット設定数字を求める　左上が原点の数字
        '	引	数	:	X座標
        '	戻り値	:	Y_R座標
        '	処理説明	: 　$Form1_MouseDownのGridの設定のSUBを作成
        '	備	考	:	
        '	関	数	:	
        '------------------------------------------------------------------------
        '	履	歴	:	1997/10/25
        '========================================================================
        '	変数定義
        Dim X_P As Single           '現在座標値
        Dim Y_P As Single
        Dim G_P As Single           'グリット値（X方向）
        Dim G_P1 As Single          'グリット値（Y方向）
        Dim X_R As Single           '丸め計算　X座標
        Dim Y_R As Single           'Y座標
        Dim YamaY As Single         '１．ＭＯＵＳＥのクリックポイントの絶対座標を右上原点のX座標に変換　２．OBJを求める
        '処理
        '------------------------------------------------------------------------
        YamaY = VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters)   'バックブラウンドの高さを取得して、ミリにする
        On Error GoTo GridError
        Glid_Flag = jele3(Eizumenid).Grid_Ctl       'コントロールキーの状態をチェック
        ' Example with Kitenx 10, SsRitu 1 and G_SpanX 5: Mouse_DownX 22 gives X_P 12, X_R 2 and a
        ' remainder of 2, below 2.5, so it snaps to 10 + 10 = 20; Mouse_DownX 23 leaves a
        ' remainder of 3 and snaps up to 25.
        X_P = (Mouse_DownX - jele3(Eizumenid).Kitenx) * SsRitu
        ' YamaY - Mouse_DownY turns the top-down screen Y into a bottom-up one before the origin
        ' is removed.
        Y_P = (YamaY - Mouse_DownY - jele3(Eizumenid).Kiteny) * SsRitu  'グリットＯＦＦの時の原点と差額で設定
        G_P = jele3(Eizumenid).G_SpanX
        G_P1 = jele3(Eizumenid).G_SpanY
        If Glid_Flag Then
            If G_P >= 1 And G_P1 >= 1 Then
                X_R = Int(X_P / G_P) 'MOUSEでクリック時のスパンの取得
                ' Int floors, so the remainder is always between 0 and the span and the half-span
                ' test picks the nearer line for negative values too: X_P -3 with span 5 gives X_R
                ' -1, a remainder of 2, and snaps to -5.
                If X_P - (X_R * G_P) < G_P / 2 Then 'クリック時及び元図面に対する座標
                    Mouse_DownX = X_R * G_P / SsRitu + jele3(Eizumenid).Kitenx
                Else
                    Mouse_DownX = (X_R * G_P + G_P) / SsRitu + jele3(Eizumenid).Kitenx
                End If
                Y_R = Int(Y_P / G_P1)
                If Y_P - (Y_R * G_P1) < G_P1 / 2 Then
                    ' Converting back reverses the flip: the snapped bottom-up distance, scaled to
                    ' screen, is subtracted from YamaY along with Kiteny.
                    Mouse_DownY = YamaY - (Y_R * G_P1) / SsRitu - jele3(Eizumenid).Kiteny
                Else
                    Mouse_DownY = YamaY - (Y_R * G_P1 + G_P1) / SsRitu - jele3(Eizumenid).Kiteny
                End If
            End If
        End If
GridError:
    End Sub

    ''' <summary>
    ''' Same snapping as MouseDWcrl, applied to the X and Y arguments instead of the mouse-down
    ''' globals; here both spans must be at least 2, and the canvas height is re-read for each
    ''' conversion.
    ''' </summary>
    Public Sub MouseDWcrlM(ByRef X As Single, ByRef Y As Single)
        '========================================================================
        '	機	能	:	MOUSEのグリット情報を取得し数字を返す
        '	備	考	:	
        '	関	数	:	
        '------------------------------------------------------------------------
        '	履	歴	:	1997/11/10(Fri)
        '========================================================================
        '	変数定義
        Dim X_P As Single           '現在座標値
        Dim Y_P As Single
        Dim G_P As Single           'グリット値（X方向）
        Dim G_P1 As Single          'グリット値（Y方向）
        Dim X_R As Single           '丸め計算　X座標
        Dim Y_R As Single           'Y座標
        '========================================================================
        '	処理
        '------------------------------------------------------------------------
        On Error GoTo GridError
        'マウスのグリット機能のｵﾝｵﾌをチェック
        If jele3(Eizumenid).Grid_Ctl Then
            X_P = (X - jele3(Eizumenid).Kitenx) * SsRitu
            Y_P = (VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - Y - jele3(Eizumenid).Kiteny) * SsRitu  'グリットＯＦＦの時の原点と差額で設定
            G_P = jele3(Eizumenid).G_SpanX
            G_P1 = jele3(Eizumenid).G_SpanY
            If G_P >= 2 And G_P1 >= 2 Then
                X_R = Int(X_P / G_P) 'MOUSEでクリック時のスパンの取得
                If X_P - (X_R * G_P) < G_P / 2 Then 'クリック時及び元図面に対する座標
                    X = X_R * G_P / SsRitu + jele3(Eizumenid).Kitenx
                Else
                    X = (X_R * G_P + G_P) / SsRitu + jele3(Eizumenid).Kitenx
                End If
                Y_R = Int(Y_P / G_P1)
                If Y_P - (Y_R * G_P1) < G_P1 / 2 Then
                    Y = VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - (Y_R * G_P1) / SsRitu - jele3(Eizumenid).Kiteny
                Else
                    Y = VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - (Y_R * G_P1 + G_P1) / SsRitu - jele3(Eizumenid).Kiteny
                End If
            End If
        End If
GridError:
    End Sub

    ''' <summary>
    ''' Scrolls the view horizontally by moving the origin Kitenx: one grid step (G_SpanX / SsRitu
    ''' screen mm) per unit of Movevalue when grid snapping is on, otherwise 20 mm per unit. A
    ''' positive value raises Kitenx, which moves the drawing right on screen. The view is then
    ''' redrawn through DrawDataSet and the horizontal ruler; any error skips the remaining steps
    ''' silently.
    ''' </summary>
    Public Sub Move_RL(ByRef Movevalue As Short)
        '========================================================================
        '	機	能	:	キーボード左右による移動距離を取得
        '	引	数	:	値	引渡し変数名　値の説明
        '			:	移動値
        '	処理説明	: 　$Form1_KeyDownのGridの設定のSUBを作成
        '	備	考	:	処理を実行している時に１つ前の機能がサブルーチンとして処理を実行するのでその場合新に下位処理を行う
        '	　					（処理その物は行わない）１つ前の機能が功を奏した場合本来の処理を行う
        '	拡	張	:
        '------------------------------------------------------------------------
        '	履	歴	:	1997/10/25
        '========================================================================
        '	変数定義
        Dim F_MoveX As Single
        '========================================================================
        '	処理

        '------------------------------------------------------------------------

        On Error GoTo MoveError


        Call ReDrawSelect()

        ' グリット機能の判別
        If jele3(Eizumenid).Grid_Ctl Then
            ' With G_SpanX 10, SsRitu 2 and Movevalue -1 the origin moves by -5 mm.
            F_MoveX = jele3(Eizumenid).G_SpanX * Movevalue / SsRitu
        Else
            F_MoveX = 20 * Movevalue
        End If
        jele3(Eizumenid).Kitenx = jele3(Eizumenid).Kitenx + F_MoveX   ' 最終原点座標計算
        '２．コントロールをすすめる

        If EDrawObj.H_flag = 10 Then              'バリュー件内包
            ' In comment-entry state (H_flag 10) the text box is placed again for the new origin
            ' and the edit object redraws its comment before the full redraw.
            Call KomentReNew(2)
            Call E_DataEdit.komentout(16)
        End If
        Call DrawDataSet()
        Call RulerSpanWriteH()
MoveError:
    End Sub

    ''' <summary>
    ''' Vertical counterpart of Move_RL working on Kiteny. The step is subtracted because screen Y
    ''' grows downward while Kiteny is measured upward, so a positive Movevalue moves the drawing
    ''' down just as Move_RL moves it right.
    ''' </summary>
    Public Sub Move_UD(ByRef Movevalue As Short)
        '========================================================================
        '	機	能	:	キーボード上下による移動距離を取得
        '	引	数	:	値	引渡し変数名　値の説明
        '			:	移動値
        '	備	考	:	処理を実行している時に１つ前の機能がサブルーチンとして処理を実行するのでその場合新に下位処理を行う
        '	　					（処理その物は行わない）１つ前の機能が功を奏した場合本来の処理を行う
        '	拡	張	:
        '------------------------------------------------------------------------
        '	履	歴	:	1997/10/24
        '========================================================================
        '	変数定義
        Dim F_Move As Single
        '========================================================================
        '	処理
        '------------------------------------------------------------------------

        On Error GoTo MoveError


        Call ReDrawSelect()

        '１．グリット機能の判別
        '-------------------------------------------------------------------
        If jele3(Eizumenid).Grid_Ctl Then
            F_Move = jele3(Eizumenid).G_SpanY * Movevalue / SsRitu
        Else
            F_Move = 20 * Movevalue
        End If
        jele3(Eizumenid).Kiteny = jele3(Eizumenid).Kiteny - F_Move  ' 最終原点座標計算
        '２．コントロールをすすめる
        '-------------------------------------------------------------------
        If EDrawObj.H_flag = 10 Then              'バリュー件内包
            '１．重ね書き表示
            Call KomentReNew(2)

            '４．要素データの内容に合わせたコメントの内容再設定（編集オブジェクトによる）
            Call E_DataEdit.komentout(16)

        End If
        ' Ends with the vertical ruler span, where Move_RL updates the horizontal one.
        Call DrawDataSet()
        Call RulerSpanWriteV()
MoveError:
    End Sub

    ''' <summary>
    ''' Resets the edit object through GlobalIni only when a drawing is open; Eizumenid 0, as
    ''' Edit_off leaves it, means none.
    ''' </summary>
    Public Sub NewEdit()
        '========================================================================
        '	機	能	:	EDIT機能のスタート C1097
        '------------------------------------------------------------------------
        '	履	歴	:	1999/11/10 (水)
        '========================================================================
        '	変数定義
        '========================================================================
        '	処理
        '------------------------------------------------------------------------
        If Eizumenid = 0 Then
            Exit Sub
        Else
            Call GlobalIni()
        End If
    End Sub

    ''' <summary>
    ''' With the grid on, the figure gets a fixed foreground colour that is copied to its pen;
    ''' SetFigColor then runs in every case. Move_RL and Move_UD call this before changing the
    ''' origin.
    ''' </summary>
    Public Sub ReDrawSelect()
        '========================================================================
        '	機	能	:	グリット設定があった場合バックキャラーを再生させる
        '	戻り値	:	
        '	備	考	:	
        '	関	数	:	
        '------------------------------------------------------------------------
        '	履	歴	:	2002.04.11
        '========================================================================
        '	変数定義
        '========================================================================
        '	処理
        '------------------------------------------------------------------------

        If jele3(Eizumenid).Grid_ONOFF Then
            '１．色設定を初期対比で変更してしまう対処所法
            UNewfig(Eizumenid).ForeColor = ColorTranslator.FromOle(&H80FF)
            '２．アドレスの一般セットに移行する
            UNewfig(Eizumenid).drawPen.Color = UNewfig(Eizumenid).ForeColor
        End If
        Call SetFigColor()
    End Sub

    ''' <summary>
    ''' Computes the extents of all data in the current drawing into EsMinix, EsMiniy, EsMaxx and
    ''' EsMaxy, in drawing units with Bottom as the low Y and Top as the high Y. Two passes walk the
    ''' group chain from Etmemory(Eizumenid).Sog: first the ungrouped (ID 0) records, then each real
    ''' group with its OfsetX/OfsetY added. Records on layers that are both shown and output set the
    ''' extents; the rest only feed a fallback box. The shared E_Groupdata, E_Mindata and Databuff1
    ''' are overwritten.
    ''' </summary>
    Public Sub SeekMinimam()
        '========================================================================
        '	機	能	:	編集対象のX座標の最大最小値
        '	備	考	:	
        '	拡	張	:
        '------------------------------------------------------------------------
        '	履	歴	:	1997/10/02(Thu)
        '========================================================================
        '	変数定義
        Dim hosei_mim1 As Short
        Dim bFirst As Boolean
        Dim bSecond As Boolean
        Dim layMinx As Single, layminiy As Single, laymaxx As Single, laymaxy As Single
        Dim firstmim As IntPtr
        Dim hosei_mim As Short
        '========================================================================
        '	処理

        '------------------------------------------------------------------------
        EsMinix = 0
        EsMiniy = 0
        EsMaxx = 0
        EsMaxy = 0

        E_Groupdata.Lpafter = Etmemory(Eizumenid).Sog

        ' GetGroup2 reloads E_Groupdata from the current address, after which its Lpafter points
        ' at the next group, so the same field is both cursor and data.
        Do Until E_Groupdata.Lpafter.Equals(IntPtr.Zero)
            GetGroup2(E_Groupdata, E_Groupdata.Lpafter)
            If E_Groupdata.uiGroupID = 0 Then
                ' An ID-0 group with no records ends the whole first pass, not just this group;
                ' real groups are still visited in the second pass.
                If E_Groupdata.uiCount < 1 Then Exit Do

                ' E_Mindata.Lpafter serves as the mini cursor the same way: each GetMim2 replaces
                ' it with the following record's address.
                E_Mindata.Lpafter = E_Groupdata.Lpstart

                For hosei_mim1 = 1 To E_Groupdata.uiCount

                    GetMim2(E_Mindata, E_Mindata.Lpafter)
                    GetEle2(Databuff1, E_Mindata.Lpstart)


                    ' Example: two shown items spanning X 0 to 10 and 5 to 20 give EsMinix 0 and
                    ' EsMaxx 20.
                    If checkLayerShow(E_Mindata.uiLayerID, layerTableData(Eizumenid)) And _
                                checkLayerOutputFromLayerID(E_Mindata.uiLayerID, layerTableData(Eizumenid)) Then
                        'VRPRN-369 対象レイヤー修正
                        '全てのデータが含まれるレイヤーの検索をする
                        If bFirst = False Then
                            EsMinix = E_Mindata.Bounds.rectLeft '最小座標及び最大座標セットX座標
                            EsMiniy = E_Mindata.Bounds.Bottom '最小座標及び最大座標セットY座標
                            EsMaxx = E_Mindata.Bounds.rectRight '最小座標及び最大座標セットX座標
                            EsMaxy = E_Mindata.Bounds.Top '最小座標及び最大座標セットY座標

                            bFirst = True

                        End If

                        If EsMinix > E_Mindata.Bounds.rectLeft Then
                            EsMinix = E_Mindata.Bounds.rectLeft '最小座標及び最大座標セットX座標
                        End If

                        If EsMiniy > E_Mindata.Bounds.Bottom Then
                            EsMiniy = E_Mindata.Bounds.Bottom '最小座標及び最大座標セットY座標
                        End If

                        If EsMaxx < E_Mindata.Bounds.rectRight Then
                            EsMaxx = E_Mindata.Bounds.rectRight '最小座標及び最大座標セットX座標
                        End If

                        If EsMaxy < E_Mindata.Bounds.Top Then
                            EsMaxy = E_Mindata.Bounds.Top '最大座標及び最小座標セットX座標
                        End If


                    Else
                        '画層範囲(最小、最大座標)を格納する(画面上に表示されていないデータが含まれる画層が)
                        If bSecond Then

                            If layMinx > E_Mindata.Bounds.rectLeft Then
                                layMinx = E_Mindata.Bounds.rectLeft '最小座標及び最大座標セットX座標
                            End If

                            If layminiy > E_Mindata.Bounds.Bottom Then
                                layminiy = E_Mindata.Bounds.Bottom '最小座標及び最大座標セットY座標
                            End If

                            If laymaxx < E_Mindata.Bounds.rectRight Then
                                laymaxx = E_Mindata.Bounds.rectRight '最小座標及び最大座標セットX座標
                            End If

                            If laymaxy < E_Mindata.Bounds.Top Then
                                laymaxy = E_Mindata.Bounds.Top '最大座標及び最小座標セットX座標
                            End If
                        Else

                            layMinx = E_Mindata.Bounds.rectLeft '最小座標及び最大座標セットX座標
                            layminiy = E_Mindata.Bounds.Bottom '最小座標及び最大座標セットY座標
                            laymaxx = E_Mindata.Bounds.rectRight '最小座標及び最大座標セットX座標
                            laymaxy = E_Mindata.Bounds.Top '最大座標及び最小座標セットX座標

                            bSecond = True

                        End If

                    End If
                Next
            End If
        Loop

        ' Second pass over grouped data: each record's bounds get its group's OfsetX/OfsetY added,
        ' so with OfsetX 100 an item spanning 0 to 5 counts as 100 to 105.
        E_Groupdata.Lpafter = Etmemory(Eizumenid).Sog

        Do While E_Groupdata.Lpafter.Equals(IntPtr.Zero) = False
            GetGroup2(E_Groupdata, E_Groupdata.Lpafter)
            firstmim = E_Groupdata.Lpstart
            ' Groups with ID 0 were handled in the first pass, and a group whose uiCount is -1 is
            ' skipped.
            If E_Groupdata.uiGroupID <> 0 And E_Groupdata.uiCount <> -1 Then
                '-------------------------------------------------------------------
                ' シェイプ間呼び出し　判別　シェイプコントロール
                '-------------------------------------------------------------------

                For hosei_mim = 1 To E_Groupdata.uiCount
                    '引出し

                    '-------------------------------------------------------------------
                    ' ミニヘッダー　呼び出し　Minhead
                    '-------------------------------------------------------------------
                    GetMim2(E_Mindata, firstmim)
                    GetEle2(Databuff1, E_Mindata.Lpstart)

                    If checkLayerShow(E_Mindata.uiLayerID, layerTableData(Eizumenid)) And _
                          checkLayerOutputFromLayerID(E_Mindata.uiLayerID, layerTableData(Eizumenid)) Then
                        If bFirst = False Then
                            EsMinix = E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX '最小座標を求める
                            EsMiniy = E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY   '最大座標を求める

                            EsMaxx = E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX
                            EsMaxy = E_Mindata.Bounds.Top + E_Groupdata.OfsetY

                            bFirst = True
                        Else
                            If EsMinix > E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX Then EsMinix = E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX '最小座標を求める
                            If EsMiniy > E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY Then EsMiniy = E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY  '最大座標を求める

                            If EsMaxx < E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX Then EsMaxx = E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX
                            If EsMaxy < E_Mindata.Bounds.Top + E_Groupdata.OfsetY Then EsMaxy = E_Mindata.Bounds.Top + E_Groupdata.OfsetY
                        End If
                    Else
                        If bSecond Then

                            If layMinx > E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX Then layMinx = E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX    '最小座標を求める
                            If layminiy > E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY Then layminiy = E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY '最大座標を求める

                            If laymaxx < E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX Then laymaxx = E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX
                            If laymaxy < E_Mindata.Bounds.Top + E_Groupdata.OfsetY Then laymaxy = E_Mindata.Bounds.Top + E_Groupdata.OfsetY

                        Else
                            layMinx = E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX   '最小座標を求める
                            layminiy = E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY '最大座標を求める

                            laymaxx = E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX
                            laymaxy = E_Mindata.Bounds.Top + E_Groupdata.OfsetY

                            bSecond = True
                        End If
                    End If
                    ' Unlike the first pass, the cursor here is the local firstmim, started from
                    ' the group's Lpstart.
                    firstmim = E_Mindata.Lpafter
                Next
            End If
        Loop
        ' If no shown-and-output record exists but others do, their extents are used instead; with
        ' no data at all every extent stays 0.
        If bFirst = False Then
            If bSecond Then
                bFirst = True
                EsMaxy = laymaxy
                EsMiniy = layminiy
                EsMaxx = laymaxx
                EsMinix = layMinx
            End If
        End If
    End Sub

    ''' <summary>
    ''' Same two-pass extent scan as SeekMinimam, but the layer test reads the View and Cut flags of
    ''' jele3's LayerData, indexed from the flag word of DXF_m.Databuff1 rather than from the mini's
    ''' layer ID.
    ''' </summary>
    Public Sub SeekMinimam_DXFRead()
        '========================================================================
        '	機	能	:	編集対象のX座標の最大最小値
        '	備	考	:	
        '	拡	張	:
        '------------------------------------------------------------------------
        '	履	歴	:	1997/10/02(Thu)
        '========================================================================
        '	変数定義
        Dim hosei_mim1 As Short
        Dim bFirst As Boolean
        Dim bSecond As Boolean
        Dim layMinx As Single, layminiy As Single, laymaxx As Single, laymaxy As Single
        Dim firstmim As IntPtr
        Dim hosei_mim As Short
        '========================================================================
        '	処理

        '------------------------------------------------------------------------
        EsMinix = 0
        EsMiniy = 0
        EsMaxx = 0
        EsMaxy = 0

        E_Groupdata.Lpafter = Etmemory(Eizumenid).Sog

        Do Until E_Groupdata.Lpafter.Equals(IntPtr.Zero)
            GetGroup2(E_Groupdata, E_Groupdata.Lpafter)
            If E_Groupdata.uiGroupID = 0 Then
                If E_Groupdata.uiCount < 1 Then Exit Do
                E_Mindata.Lpafter = E_Groupdata.Lpstart

                For hosei_mim1 = 1 To E_Groupdata.uiCount
                    GetMim2(E_Mindata, E_Mindata.Lpafter)
                    GetEle2(Databuff1, E_Mindata.Lpstart)


                    ' The index is (Uiflag And &HES) / 2; &HES is hex E with the Short suffix, so
                    ' bit 0 is cleared and the halving is exact: a Uiflag of 7 gives (7 And 14) /
                    ' 2 = 3. Both View and Cut must be set for a record to count.
                    If jele3(Eizumenid).LayerData((DXF_m.Databuff1.Uiflag And &HES) / 2).View And jele3(Eizumenid).LayerData((DXF_m.Databuff1.Uiflag And &HES) / 2).Cut Then
                        '元データもしくはその他の要素があれば抽出（開始位置を取得するため）
                        'VRPRN-369 対象レイヤー修正
                        If bFirst = False Then
                            EsMinix = E_Mindata.Bounds.rectLeft                  '最小座標及び最大座標セットX座標
                            EsMiniy = E_Mindata.Bounds.Bottom                '最小座標及び最大座標セットY座標
                            EsMaxx = E_Mindata.Bounds.rectRight          '最小座標及び最大座標セットX座標
                            EsMaxy = E_Mindata.Bounds.Top            '最小座標及び最大座標セットY座標
                            bFirst = True
                        End If
                        If EsMinix > E_Mindata.Bounds.rectLeft Then EsMinix = E_Mindata.Bounds.rectLeft
                        If EsMiniy > E_Mindata.Bounds.Bottom Then EsMiniy = E_Mindata.Bounds.Bottom
                        If EsMaxx < E_Mindata.Bounds.rectRight Then EsMaxx = E_Mindata.Bounds.rectRight
                        If EsMaxy < E_Mindata.Bounds.Top Then EsMaxy = E_Mindata.Bounds.Top
                    Else
                        If bSecond Then
                            If layMinx > E_Mindata.Bounds.rectLeft Then layMinx = E_Mindata.Bounds.rectLeft
                            If layminiy > E_Mindata.Bounds.Bottom Then layminiy = E_Mindata.Bounds.Bottom
                            If laymaxx < E_Mindata.Bounds.rectRight Then laymaxx = E_Mindata.Bounds.rectRight
                            If laymaxy < E_Mindata.Bounds.Top Then laymaxy = E_Mindata.Bounds.Top
                        Else
                            layMinx = E_Mindata.Bounds.rectLeft                  '最小座標及び最大座標セットX座標
                            layminiy = E_Mindata.Bounds.Bottom                '最小座標及び最大座標セットY座標
                            laymaxx = E_Mindata.Bounds.rectRight          '最小座標及び最大座標セットX座標
                            laymaxy = E_Mindata.Bounds.Top            '最小座標及び最大座標セットY座標
                            bSecond = True
                        End If
                    End If
                Next
            End If
        Loop

        ' Grouped pass, with OfsetX/OfsetY added as in SeekMinimam.
        E_Groupdata.Lpafter = Etmemory(Eizumenid).Sog

        Do While E_Groupdata.Lpafter.Equals(IntPtr.Zero) = False
            GetGroup2(E_Groupdata, E_Groupdata.Lpafter)
            firstmim = E_Groupdata.Lpstart
            If E_Groupdata.uiGroupID <> 0 And E_Groupdata.uiCount <> -1 Then
                '-------------------------------------------------------------------
                ' シェイプ間呼び出し　判別　シェイプコントロール
                '-------------------------------------------------------------------

                For hosei_mim = 1 To E_Groupdata.uiCount
                    '引出し

                    '-------------------------------------------------------------------
                    ' ミニヘッダー　呼び出し　Minhead
                    '-------------------------------------------------------------------
                    GetMim2(E_Mindata, firstmim)
                    GetEle2(Databuff1, E_Mindata.Lpstart)


                    If jele3(Eizumenid).LayerData((DXF_m.Databuff1.Uiflag And &HES) / 2).View And jele3(Eizumenid).LayerData((DXF_m.Databuff1.Uiflag And &HES) / 2).Cut Then
                        '元データもしくはその他の要素があれば抽出（開始位置を取得するため）
                        'VRPRN-369 対象レイヤー修正
                        If bFirst = False Then

                            EsMinix = E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX   '最小座標を求める
                            EsMiniy = E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY '最大座標を求める

                            EsMaxx = E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX
                            EsMaxy = E_Mindata.Bounds.Top + E_Groupdata.OfsetY

                            bFirst = True

                        Else
                            If EsMinix > E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX Then EsMinix = E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX '最小座標を求める
                            If EsMiniy > E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY Then EsMiniy = E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY  '最大座標を求める

                            If EsMaxx < E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX Then EsMaxx = E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX
                            If EsMaxy < E_Mindata.Bounds.Top + E_Groupdata.OfsetY Then EsMaxy = E_Mindata.Bounds.Top + E_Groupdata.OfsetY
                        End If
                    Else
                        If bSecond Then

                            If layMinx > E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX Then
                                layMinx = E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX    '最小座標を求める
                            End If

                            If layminiy > E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY Then
                                layminiy = E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY '最大座標を求める
                            End If

                            If laymaxx < E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX Then
                                laymaxx = E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX
                            End If

                            If laymaxy < E_Mindata.Bounds.Top + E_Groupdata.OfsetY Then
                                laymaxy = E_Mindata.Bounds.Top + E_Groupdata.OfsetY
                            End If

                        Else
                            layMinx = E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX   '最小座標を求める
                            layminiy = E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY '最大座標を求める
                            laymaxx = E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX
                            laymaxy = E_Mindata.Bounds.Top + E_Groupdata.OfsetY
                            bSecond = True
                        End If
                    End If
                    firstmim = E_Mindata.Lpafter
                Next
            End If
        Loop

        ' Same fallback to the extents of the non-matching records as in SeekMinimam.
        If bFirst = False Then
            If bSecond Then
                bFirst = True
                EsMaxy = laymaxy
                EsMiniy = layminiy
                EsMaxx = laymaxx
                EsMinix = layMinx
            End If
        End If
    End Sub

    ''' <summary>
    ''' Computes the extents of the current drawing into getFloatRect and returns True when at least
    ''' one record contributed. The three flags decide whether records on layers with conditionID
    ''' -1, on non-output layers and on hidden layers are included. Ungrouped records are filtered
    ''' one by one; a real group is kept or dropped as a whole according to the layer of its first
    ''' record. Bounds are taken as stored, without group offsets.
    ''' </summary>
    Public Function getBoundingBox(ByVal readNotPlotLayer As Boolean, _
                                   ByVal readNotShowLayer As Boolean, _
                                   ByVal readTomboLayer As Boolean, _
                                   ByRef getFloatRect As FloatRect) As Boolean

        Dim mindata As M_MinData
        Dim groupData As M_GroupData
        Dim findFirstData As Boolean
        Dim returnvalue As Boolean
        Dim i As Integer
        Dim tempMinAdr As IntPtr
        Dim tempElementAdr As IntPtr
        Dim minLayer As Short
        Dim groupID As Short
        Dim findFirstElement As Boolean
        Dim layerIndex As Short
        findFirstData = False
        findFirstElement = False
        returnvalue = False

        ' A True result here returns False at once with getFloatRect unchanged; WinPast answers
        ' the same True result by creating a first layer.
        If checkLayerDataExists(Eizumenid) Then
            'データがなければリターン
            Return returnvalue
        End If

        ' Zeroed so a drawing with no qualifying record returns False with an all-zero rectangle.
        getFloatRect.rectLeft = 0
        getFloatRect.Bottom = 0
        getFloatRect.rectRight = 0
        getFloatRect.Top = 0

        tempMinAdr = Etmemory(Eizumenid).Sog

        Do While (tempMinAdr.Equals(IntPtr.Zero) = False)

            Call GetGroup2(groupData, tempMinAdr)

            '次にミニデータをとりだす
            tempElementAdr = groupData.Lpstart

            groupID = groupData.uiGroupID
            ' findFirstElement is reset for each group and only ever set for real groups, so every
            ' ungrouped record goes through the layer checks.
            findFirstElement = False
            For i = 0 To groupData.uiCount - 1

                'アドレスがない場合は抜ける
                If tempElementAdr.Equals(IntPtr.Zero) = True Then
                    Exit For
                End If

                Call GetMim2(mindata, tempElementAdr)
                minLayer = mindata.uiLayerID

                If findFirstElement = False Then
                    layerIndex = GetLayerIndexFromLayerID(minLayer, layerTableData(Eizumenid))

                    ' A layer ID missing from the table stops this group's walk, the ungrouped
                    ' chain included, and moves on to the next group.
                    If (layerIndex = -1) Then
                        Exit For
                    End If

                    ' For ID 0 a skipped record advances the cursor and continues; for a real
                    ' group Exit For drops the whole group.
                    If readTomboLayer = False Then
                        '複合レイヤーは読み飛ばす
                        If (layerTableData(Eizumenid)(layerIndex).conditionID = -1) Then
                            If (groupID = 0) Then
                                tempElementAdr = mindata.Lpafter
                                Continue For
                            Else
                                Exit For
                            End If
                        End If
                    End If

                    ' This check applies only to layers whose conditionID is not -1.
                    If readNotPlotLayer = False Then
                        'プロットしないレイヤーは読み飛ばす
                        If (layerTableData(Eizumenid)(layerIndex).conditionID <> -1) Then
                            If (layerTableData(Eizumenid)(layerIndex).output = False) Then
                                If groupID = 0 Then
                                    tempElementAdr = mindata.Lpafter
                                    Continue For
                                Else
                                    'グループであれば読み飛ばされなかったものとする
                                    Exit For
                                End If

                            End If
                        End If
                    End If

                    If readNotShowLayer = False Then
                        '表示していないレイヤーは読み飛ばす
                        If layerTableData(Eizumenid)(layerIndex).show = False Then
                            If groupID = 0 Then
                                tempElementAdr = mindata.Lpafter
                                Continue For
                            Else
                                'グループであれば読み飛ばされなかったものとする
                                Exit For
                            End If

                        End If
                    End If

                    ' Once the first record of a real group passes, the remaining records of that
                    ' group skip the layer checks.
                    If groupID <> 0 Then
                        findFirstElement = True
                    End If
                End If

                ' Both branches merge the bounds the same way; the first contributing record seeds
                ' the rectangle.
                If groupID = 0 Then
                    If findFirstData = False Then
                        getFloatRect.rectLeft = mindata.Bounds.rectLeft       '最小座標及び最大座標セットX座標
                        getFloatRect.Bottom = mindata.Bounds.Bottom       '最小座標及び最大座標セットY座標
                        getFloatRect.rectRight = mindata.Bounds.rectRight   '最小座標及び最大座標セットX座標
                        getFloatRect.Top = mindata.Bounds.Top               '最小座標及び最大座標セットY座標

                        findFirstData = True
                    End If

                    If getFloatRect.rectLeft > mindata.Bounds.rectLeft Then
                        getFloatRect.rectLeft = mindata.Bounds.rectLeft
                    End If

                    If getFloatRect.Bottom > mindata.Bounds.Bottom Then
                        getFloatRect.Bottom = mindata.Bounds.Bottom
                    End If

                    If getFloatRect.rectRight < mindata.Bounds.rectRight Then
                        getFloatRect.rectRight = mindata.Bounds.rectRight
                    End If

                    If getFloatRect.Top < mindata.Bounds.Top Then
                        getFloatRect.Top = mindata.Bounds.Top
                    End If
                Else
                    If findFirstData = False Then

                        getFloatRect.rectLeft = mindata.Bounds.rectLeft       '最小座標及び最大座標セットX座標
                        getFloatRect.Bottom = mindata.Bounds.Bottom       '最小座標及び最大座標セットY座標
                        getFloatRect.rectRight = mindata.Bounds.rectRight   '最小座標及び最大座標セットX座標
                        getFloatRect.Top = mindata.Bounds.Top               '最小座標及び最大座標セットY座標

                        findFirstData = True
                    Else
                        If getFloatRect.rectLeft > mindata.Bounds.rectLeft Then
                            getFloatRect.rectLeft = mindata.Bounds.rectLeft
                        End If

                        If getFloatRect.Bottom > mindata.Bounds.Bottom Then
                            getFloatRect.Bottom = mindata.Bounds.Bottom
                        End If

                        If getFloatRect.rectRight < mindata.Bounds.rectRight Then
                            getFloatRect.rectRight = mindata.Bounds.rectRight
                        End If

                        If getFloatRect.Top < mindata.Bounds.Top Then
                            getFloatRect.Top = mindata.Bounds.Top
                        End If

                    End If
                End If
                ' Lpafter of the record just read is the next mini; a zero address ends the group
                ' early through the check at the top of the loop.
                tempElementAdr = mindata.Lpafter
            Next

            tempMinAdr = groupData.Lpafter
        Loop

        If (findFirstData = True) Then
            returnvalue = True
        End If

        Return returnvalue
    End Function

    ''' <summary>
    ''' Computes the selection extents ESeekminix to ESeekmaxy from the selected mini records (no
    ''' offset) and the records of each selected group (with OfsetX/OfsetY). Only records whose
    ''' element layer is an output layer set the extents; the others feed a fallback box. tatehaba
    ''' and yokohaba receive the resulting height and width. E_Groupdata, E_Mindata and Databuff1
    ''' are overwritten.
    ''' </summary>
    Public Sub SeekCatchMinimam()
        '========================================================================
        '	機	能	:	編集対象選択状態に変わったときのX座標の最大最小値　各要素の座標を把握
        '			:	The smallest/greatest X point for an object that changed to an item set
        '			:	to be edited, which grasps the coordinates of each element.
        '	備	考	:	
        '	拡	張	:
        '------------------------------------------------------------------------
        '	履	歴	:	1997/10/02(Thu)
        '========================================================================
        '	■変数定義
        Dim i As Short          ' ループ処理用
        Dim ii As Short
        Dim iii As Short
        '========================================================================
        '	処理
        '------------------------------------------------------------------------

        'VRPRN-369 対象レイヤー修正
        Dim bFirst As Boolean           '初期設定判定
        Dim bSecond = False '画層範囲内にデータがない場合の最大値格納判定用
        Dim laymaxx As Single, layminx As Single, laymaxy As Single, layminy As Single
        Dim firstmim As IntPtr

        ESeekminix = 0
        ESeekminiy = 0
        ESeekmaxx = 0
        ESeekmaxy = 0

        E_Groupdata.Lpafter = Etmemory(Eizumenid).Sog
        ' An Integer in a Boolean test: any non-zero SeekCount enters the loop.
        If SeekCount Then       '６．１選択対象の要素データ数（SeekCount）の数だけ以下LOOPを行う
            '===================================================================
            For i = 1 To SeekCount     ' grasps coordinates loop

                GetMim2(E_Mindata, SeekCatchdata(i))
                GetEle2(Databuff1, E_Mindata.Lpstart)
                ' The layer comes from the first element (Databuff1.uiLayerID), not from the mini
                ' record as in SeekMinimam.
                If checkLayerOutputFromLayerID(Databuff1.uiLayerID, layerTableData(Eizumenid)) Then
                    If bFirst = True Then                   '１．最初の要素データはESeekminix(X最小座標カーソル情報）等に座標をセット
                        If ESeekminix > E_Mindata.Bounds.rectLeft Then ESeekminix = E_Mindata.Bounds.rectLeft       '最小座標及び最大座標セットX座標
                        If ESeekminiy > E_Mindata.Bounds.Bottom Then ESeekminiy = E_Mindata.Bounds.Bottom       '最小座標及び最大座標セットY座標
                        If ESeekmaxx < E_Mindata.Bounds.rectRight Then ESeekmaxx = E_Mindata.Bounds.rectRight   '最小座標及び最大座標セットX座標
                        If ESeekmaxy < E_Mindata.Bounds.Top Then ESeekmaxy = E_Mindata.Bounds.Top               '最小座標及び最大座標セットY座標
                    Else
                        ESeekminix = E_Mindata.Bounds.rectLeft       '最小座標及び最大座標セットX座標
                        ESeekminiy = E_Mindata.Bounds.Bottom       '最小座標及び最大座標セットY座標
                        ESeekmaxx = E_Mindata.Bounds.rectRight   '最小座標及び最大座標セットX座標
                        ESeekmaxy = E_Mindata.Bounds.Top

                        bFirst = True
                    End If
                Else
                    If bSecond Then
                        If layminx > E_Mindata.Bounds.rectLeft Then layminx = E_Mindata.Bounds.rectLeft       '最小座標及び最大座標セットX座標
                        If layminy > E_Mindata.Bounds.Bottom Then layminy = E_Mindata.Bounds.Bottom       '最小座標及び最大座標セットY座標
                        If laymaxx < E_Mindata.Bounds.rectRight Then laymaxx = E_Mindata.Bounds.rectRight   '最小座標及び最大座標セットX座標
                        If laymaxy < E_Mindata.Bounds.Top Then laymaxy = E_Mindata.Bounds.Top               '最小座標及び最大座標セットY座標
                    Else
                        layminx = E_Mindata.Bounds.rectLeft       '最小座標及び最大座標セットX座標
                        layminy = E_Mindata.Bounds.Bottom       '最小座標及び最大座標セットY座標
                        laymaxx = E_Mindata.Bounds.rectRight   '最小座標及び最大座標セットX座標
                        laymaxy = E_Mindata.Bounds.Top

                        bSecond = True
                    End If
                End If
            Next
        End If
        '===================================================================
        For ii = 1 To SeekCountGroup     ' grasps coordinates loop

            ' Each selected group's chain starts at its Lpstart and is followed through each
            ' record's Lpafter for uiCount records.
            GetGroup2(E_Groupdata, SeekCatchGroup(ii))
            firstmim = E_Groupdata.Lpstart
            For iii = 1 To E_Groupdata.uiCount

                GetMim2(E_Mindata, firstmim)
                GetEle2(Databuff1, E_Mindata.Lpstart)
                If checkLayerOutputFromLayerID(Databuff1.uiLayerID, layerTableData(Eizumenid)) Then
                    If bFirst Then                   '１．最初の要素データはESeekminix(X最小座標カーソル情報）等に座標をセット
                        If ESeekminix > E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX Then ESeekminix = E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX       '最小座標及び最大座標セットX座標
                        If ESeekminiy > E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY Then ESeekminiy = E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY       '最小座標及び最大座標セットY座標
                        If ESeekmaxx < E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX Then ESeekmaxx = E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX   '最小座標及び最大座標セットX座標
                        If ESeekmaxy < E_Mindata.Bounds.Top + E_Groupdata.OfsetY Then ESeekmaxy = E_Mindata.Bounds.Top + E_Groupdata.OfsetY               '最小座標及び最大座標セットY座標
                    Else

                        ESeekminix = E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX       '最小座標及び最大座標セットX座標
                        ESeekminiy = E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY       '最小座標及び最大座標セットY座標
                        ESeekmaxx = E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX   '最小座標及び最大座標セットX座標
                        ESeekmaxy = E_Mindata.Bounds.Top + E_Groupdata.OfsetY

                        bFirst = True
                    End If
                Else
                    If bSecond Then
                        If layminx > E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX Then layminx = E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX       '最小座標及び最大座標セットX座標
                        If layminy > E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY Then layminy = E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY       '最小座標及び最大座標セットY座標
                        If laymaxx < E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX Then laymaxx = E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX   '最小座標及び最大座標セットX座標
                        If laymaxy < E_Mindata.Bounds.Top + E_Groupdata.OfsetY Then laymaxy = E_Mindata.Bounds.Top + E_Groupdata.OfsetY               '最小座標及び最大座標セットY座標
                    Else
                        layminx = E_Mindata.Bounds.rectLeft + E_Groupdata.OfsetX       '最小座標及び最大座標セットX座標
                        layminy = E_Mindata.Bounds.Bottom + E_Groupdata.OfsetY       '最小座標及び最大座標セットY座標
                        laymaxx = E_Mindata.Bounds.rectRight + E_Groupdata.OfsetX   '最小座標及び最大座標セットX座標
                        laymaxy = E_Mindata.Bounds.Top + E_Groupdata.OfsetY
                        bSecond = True
                    End If
                End If
                firstmim = E_Mindata.Lpafter
            Next
        Next
        ' The fallback applies only when both height and width are 0; a selection holding one
        ' horizontal line from X 0 to 10 at Y 5 has height 0 but width 10 and keeps its own
        ' extents. With no non-output records either, the fallback values are 0 and so are the
        ' extents.
        tatehaba = ESeekmaxy - ESeekminiy
        yokohaba = ESeekmaxx - ESeekminix
        If tatehaba = 0 Then
            If yokohaba = 0 Then
                If bSecond Then bFirst = True
                tatehaba = laymaxy - layminy
                yokohaba = laymaxx - layminx
                ESeekmaxy = laymaxy
                ESeekminiy = layminy
                ESeekmaxx = laymaxx
                ESeekminix = layminx
            End If
        End If

    End Sub

    ''' <summary>
    ''' Seeds the shared SelectColor with Color, shows the colour dialog modally and returns
    ''' whatever SelectColor holds afterwards, so the dialog's choice reaches the caller only
    ''' through that global; the ByRef argument itself is not written.
    ''' </summary>
    Public Function SetColorShow(ByRef Color As Integer) As Integer
        '========================================================================
        '	機	能	:	色変更を行う
        '	引	数	:	変更色
        '	戻り値	:	戻り（エラー）値　変更色
        '			:
        '	処理説明	:
        '	備	考	:	$ 関数の場合最後にここへ戻り値を返す
        '			:	
        '	関	数	:	(呼び出し関数）　（使用関数）
        '	拡	張	:
        '------------------------------------------------------------------------
        '	履	歴	:	1997/10/02(Thu)	’CHANGE
        '========================================================================
        '	変数定義

        '========================================================================
        '	処理
        SelectColor = Color
        '   ダイアログボックスを表示
        '--------------------------------------------------------------------
        ColorSelectDialog.ShowDialog()

        SetColorShow = SelectColor

    End Function

    ''' <summary>
    ''' Replaces the edit object with a new ViewWin. Outside state 9 the old object is first stored
    ''' in EDrawObj.ECurrentOBJ and the new one gets Flag = H_flag, with state 16 also setting
    ''' SetPointerFlag to 1. In state 9 the old object's Flag and Mode are read into locals before
    ''' the release and copied onto the new one, so those reads have to stay ahead of
    ''' ReleaseEditData.
    ''' </summary>
    Public Sub ViewMenuSet()
        '========================================================================
        '	処理説明	: 　1．キーボードの上下左右の流れに即し編集無処理に下位処理が動く流れの処理としてＥディットルーチン
        '			: 　　切り替え時に２．３．行われる処理を実行
        '			: 　2．図形データに観しおる（Ｈflag）を確認図形データ初期化時発生の項目なので上下左右が押され
        '			: 　　る前なら無条件にかけては発生していない為確認は意味を成さない（ローテション用flag）
        '			: 　3．確認できたかもしれない図形データをセットする
        '			: 　4．ローテション用flag＝＝　H_flag
        '	関	数	:	(呼び出し関数）　（使用関数）
        '	備	考	:	処理を実行中に１つ前の機能がサブルーチンとして処理を実行するのでその場合新に下位処理を行う
        '	　					（処理その物は行わない）１つ前の機能が功を奏した場合本来の処理を行う
        '	拡	張	:	1．VIEWWINオブジェクトを生成
        '	　					2．編集オブジェクトから図形データの各要素をコピー
        '	履	歴	:	1997.09.18	'CHANGE
        '	　					1997/11/28	(Fri)
        '========================================================================
        '	変数定義
        Dim tempFlag As Short
        Dim tempMode As String
        tempMode = ""
        '========================================================================
        '	処理
        '------------------------------------------------------------------------

        If EDrawObj.H_flag <> 9 Then EDrawObj.ECurrentOBJ = E_DataEdit
        If EDrawObj.H_flag = 9 Then
            tempFlag = E_DataEdit.Flag
            tempMode = E_DataEdit.Mode
        End If

        Call ReleaseEditData()
        E_DataEdit = New ViewWin


        If EDrawObj.H_flag <> 9 Then
            '図形データの各要素をコピー
            E_DataEdit.Flag = EDrawObj.H_flag
            If EDrawObj.H_flag = 16 Then SetPointerFlag = 1
        End If
        If EDrawObj.H_flag = 9 Then
            E_DataEdit.Flag = tempFlag
            E_DataEdit.Mode = tempMode
        End If
    End Sub

    ''' <summary>
    ''' Positions the on-canvas text box for comment entry at the text cursor (TextCurX, TextCurY).
    ''' The cursor is turned from drawing units into screen millimetres with Y flipped, the comment
    ''' font rebuilt at the current scale and angle, the line area offset along the text direction
    ''' by the line count, and Text1 placed across the bottom of the canvas and given focus.
    ''' </summary>
    Public Sub KomentReNew(ByRef Mode As Short)
        '========================================================================
        '	機	能	:	コメント位置を求める
        '			:	Find the position of a comment
        '	引	数	:	値	引渡し変数名	値の説明
        '	備	考	:	処理を実行している時に１つ前の機能がサブルーチンとして処理を実行するのでその場合新に下位処理を行う
        '			:	（処理その物は行わない）１つ前の機能が功を奏した場合本来の処理を行う
        '	関	数	:	(呼び出し関数）　（使用関数）
        '	拡	張	:	1．前回のEDrawObj.Currentをセーブしておく	1997/11/06（Thu）
        '	履	歴	:	1997/10/17	(Fri)
        '========================================================================
        '	変数定義
        Dim GmKey As Integer
        '========================================================================
        '	処理
        '------------------------------------------------------------------------

        '１．編集用オブジェクトをコメントデータの内容に再設定
        '-------------------------------------------------------------------
        E_DataEdit.OldX = TextCurX / SsRitu + jele3(Eizumenid).Kitenx
        ' Inverse of the conversion in MouseDWcrl: value / SsRitu + Kitenx for X, and canvas
        ' height minus (value / SsRitu + Kiteny) for Y. With SsRitu 2, Kitenx 10 and TextCurX 40,
        ' OldX is 30.
        E_DataEdit.OldY = VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - TextCurY / SsRitu - jele3(Eizumenid).Kiteny


        EDrawObj.CurrentX = E_DataEdit.OldX
        EDrawObj.CurrentY = E_DataEdit.OldY

        ' Escapement and orientation are passed as angle * 10 because GDI font angles are in
        ' tenths of a degree; lpLogFont.lfEscapement is divided by 10 again below.
        Call LogFontSet(ETextHeight / SsRitu * 3.937, ETextWidth / SsRitu * 3.937, Textbuff.angle * 10, Textbuff.angle * 10)

        '２．作成されたデータと同じもので文字列を書く
        GmKey = FontSet(EDrawObj.Handle.ToInt32())
        ' The new font handle is obtained before the previous one is deleted, so the old font goes
        ' only once its replacement exists, and KomentFont then holds the new handle.
        DeleteObject(KomentFont)
        KomentFont = GmKey

        ' The offset of line count times text height is split between Top and Left by the sine and
        ' cosine of an angle built from the font escapement; TextLineArea.Height is subtracted
        ' from Top so the area's bottom edge sits on the computed point.
        EDrawObj.TextLineArea.Top = VB6Compatibility.ToPixelsY(ETextHeight / SsRitu * 3.937 * 0.3527777F * EDrawObj.Gyoukount * Math.Sin(90 * 0.0174532925199433 - (lpLogFont.lfEscapement / 10 / 180 * Math.PI)) + E_DataEdit.OldY, VB6Compatibility.ScaleMode.Millimeters) - EDrawObj.TextLineArea.Height '回転した時この変化を反映


        '３．図形データと同じものに画面を戻す

        EDrawObj.TextLineArea.Left = VB6Compatibility.ToPixelsX(ETextHeight / SsRitu * 3.937 * 0.3527777F * EDrawObj.Gyoukount * Math.Cos(90 * 0.0174532925199433 - (lpLogFont.lfEscapement / 10 / 180 * Math.PI)) + E_DataEdit.OldX, VB6Compatibility.ScaleMode.Millimeters)

        '上記以下の処理はＶｉｅｗＷｉｎにて文字列を位置づける基本位置に変更を確認できる場所

        SetTextAlign(UNewfig(Eizumenid).Handle.ToInt32(), TA_LEFT Or TA_BOTTOM)

        '３．テキスト作成可能状態に
        EDrawObj.Text1.Enabled = True
        ' Text1 then spans the full client width, sits just above the horizontal scroll bar and
        ' starts right of the vertical ruler.
        EDrawObj.Text1.Focus()

        '　ＴＥＸＴ１コントロール調整
        EDrawObj.Text1.Width = EDrawObj.ClientRectangle.Width
        EDrawObj.Text1.Top = EDrawObj.ClientRectangle.Height - EDrawObj.HScroll1.Height - EDrawObj.Text1.Height

        EDrawObj.Text1.Left = EDrawObj.rulerV.Width
    End Sub

    ''' <summary>
    ''' Copies the current selection into the shared TempBoad buffer as one contiguous block with
    ''' its own links, for WinPast to read back. Ungrouped selected records go first under a single
    ''' ID-0 group record, each mini header followed directly by its elements; each selected group
    ''' then follows with its own header, minis and elements. Groups whose mini chain starts at an
    ''' address already copied share that copy through ShapeSumi. TempBoad.Noa is the write cursor
    ''' throughout.
    ''' </summary>
    Public Sub WinCopy()
        '========================================================================
        '	機	能	:	領域指定コピー
        '	戻り値	:	
        '	備	考	:	
        '	関	数	:	
        '------------------------------------------------------------------------
        '	履	歴	:	2005.12.16
        '========================================================================
        '	変数定義
        Dim i, j, ii, k As Short
        Dim tempSeekCountGroup As Integer
        Dim tempeleEstart, tempmimEststart, tempmimBefore, tempeleBefore, tempgroupBefore As IntPtr
        Dim TempBufBefore, TempBufgroupBefore As IntPtr

        '========================================================================
        '	処理
        '------------------------------------------------------------------------


        If MemoryDataEdit.checkLinkCopyDestinationGroup() Then
            ' When checkLinkCopyDestinationGroup reports True nothing is copied and TempBoad is
            ' not touched.
            MsgBox(My.Resources.str1335)
            Exit Sub
        End If

        ReDim SeekShapeBuff(SeekCount)

        'DIM 宣言時にレコードセットしてはいけない
        Dim ShapeSumi() As TReadShapeSumi

        ' Slot 0 stays empty; the lookups below run from 1, so an upper bound of 0 means no group
        ' has been copied yet.
        ReDim ShapeSumi(0)

        SeekcountSbuff = SeekCount

        ' TempBoad is reset here, after the link-copy check and before any record is written.
        FirstTempMemSet(TempBoad, TempBoad.Som, 16777216)

        ' Paste is enabled as soon as copying starts, before the records are written.
        MDIForm1.past_edit_menu.Enabled = True
        MDIForm1.Toolbar1.Items("Past").Enabled = True


        If SeekCount Then
            TempBoad.cID = SeekCount

            E_Groupdata.OfsetX = 0
            E_Groupdata.OfsetY = 0

            ' The ungrouped records travel under one group record with ID 0, no offset and count
            ' SeekCount, written at the current Noa with Lpstart pointing just past it.
            E_Groupdata.uiGroupID = 0
            E_Groupdata.uiCount = SeekCount
            E_Groupdata.Lpstart = TempBoad.Noa + Marshal.SizeOf(GetType(M_GroupData))
            E_Groupdata.Lpafter = IntPtr.Zero
            E_Groupdata.LpBefore = IntPtr.Zero
            Call SetGroup(TempBoad.Noa, E_Groupdata, Marshal.SizeOf(GetType(M_GroupData)))
            TempBufgroupBefore = TempBoad.Noa

            '-----------------------------------------
            '始まり終わりデータにセット
            TempBoad.Sog = TempBoad.Noa
            TempBoad.Bog = TempBoad.Noa
            TempBoad.Noa = TempBoad.Noa + Marshal.SizeOf(GetType(M_GroupData))
            ' 初期化用１
            TempBoad.Soc = TempBoad.Noa
            TempBoad.Sof = TempBoad.Noa + Marshal.SizeOf(GetType(M_MinData))



            For i = 1 To SeekCount

                GetMim2(E_Mindata, SeekCatchdata(i))
                tempmimBefore = TempBoad.Noa
                tempmimEststart = E_Mindata.Lpstart
                ' Each mini's Lpstart is the slot right after it, and its Lpafter skips its header
                ' and all its elements. With base B and sizes G, M and E, a first mini with 2
                ' elements sits at B+G, its elements at B+G+M and B+G+M+E, and the next mini at
                ' B+G+M+2E.
                E_Mindata.Lpstart = TempBoad.Noa + Marshal.SizeOf(GetType(M_MinData))
                If i = SeekCount Then
                    E_Mindata.Lpafter = IntPtr.Zero
                    E_Mindata.LpBefore = TempBufBefore
                    TempBoad.Boc = tempmimBefore
                Else
                    If i = 1 Then
                        E_Mindata.Lpafter = TempBoad.Noa + Marshal.SizeOf(GetType(M_MinData)) + Marshal.SizeOf(GetType(DataElement)) * E_Mindata.uiCount
                        E_Mindata.LpBefore = IntPtr.Zero
                    Else
                        E_Mindata.Lpafter = TempBoad.Noa + Marshal.SizeOf(GetType(M_MinData)) + Marshal.SizeOf(GetType(DataElement)) * E_Mindata.uiCount
                        E_Mindata.LpBefore = TempBufBefore
                    End If
                End If

                ' TempBufBefore carries the previous mini's copy address into the next record's
                ' LpBefore; it keeps running across the groups copied below.
                TempBufBefore = tempmimBefore

                Call SetMim(tempmimBefore, E_Mindata, Marshal.SizeOf(GetType(M_MinData)))
                TempBoad.Noa = TempBoad.Noa + Marshal.SizeOf(GetType(M_MinData))

                For j = 1 To E_Mindata.uiCount

                    tempeleBefore = TempBoad.Noa
                    ' tempmimEststart walks the source element chain through Lpafter while the
                    ' copy is written sequentially at Noa.
                    GetEle2(Databuff1, tempmimEststart)
                    tempmimEststart = Databuff1.Lpafter
                    If j = E_Mindata.uiCount Then
                        Databuff1.Lpafter = IntPtr.Zero
                        ' For a mini with several elements the previous element sits one
                        ' DataElement back, since they are written back to back.
                        Databuff1.LpBefore = TempBoad.Noa - Marshal.SizeOf(GetType(DataElement))
                        TempBoad.Boe = tempeleBefore
                    Else
                        If j = 1 Then
                            Databuff1.Lpafter = TempBoad.Noa + Marshal.SizeOf(GetType(DataElement))
                            Databuff1.LpBefore = IntPtr.Zero
                        Else


                            Databuff1.Lpafter = TempBoad.Noa + Marshal.SizeOf(GetType(DataElement))
                            Databuff1.LpBefore = TempBoad.Noa - Marshal.SizeOf(GetType(DataElement))
                        End If
                    End If
                    Call SetEle(tempeleBefore, Databuff1, Marshal.SizeOf(GetType(DataElement)))
                    TempBoad.Noa = TempBoad.Noa + Marshal.SizeOf(GetType(DataElement))
                Next

            Next

        End If

        ' Any non-zero group count enters. TempBoad.Gid records the number of selected groups,
        ' which WinPast uses as its loop bound.
        If SeekCountGroup Then
            TempBoad.Gid = SeekCountGroup
            ' With no ungrouped records copied, the block starts with the first group header.
            If TempBoad.Sog.Equals(IntPtr.Zero) Then
                TempBoad.Sog = TempBoad.Noa
                TempBoad.Soc = TempBoad.Noa + Marshal.SizeOf(GetType(M_GroupData))
                TempBoad.Sof = TempBoad.Noa + Marshal.SizeOf(GetType(M_GroupData)) + Marshal.SizeOf(GetType(M_MinData))

            End If

            For ii = 1 To SeekCountGroup
                ' Patches the previous group's Lpafter to the real position of this header. The
                ' Lpafter written further down for a newly copied group counts mini headers only,
                ' so it is provisional for every group but the last and is corrected here once
                ' that group's elements have been laid out. This also links the ID-0 group to the
                ' first real group.
                If Not (TempBoad.Bog.Equals(IntPtr.Zero)) Then

                    GetGroup2(E_Groupdata, TempBoad.Bog)
                    E_Groupdata.Lpafter = TempBoad.Noa
                    Call SetGroup(TempBoad.Bog, E_Groupdata, Marshal.SizeOf(GetType(M_GroupData)))

                End If
                tempSeekCountGroup = 0
                GetGroup2(E_Groupdata, SeekCatchGroup(ii))

                tempgroupBefore = TempBoad.Noa
                tempeleEstart = E_Groupdata.Lpstart
                ' Linear search of the groups already copied, by first-mini address; a match means
                ' this group shares a chain copied earlier.
                For k = 1 To UBound(ShapeSumi)
                    If ShapeSumi(k).ReadAdressSumi.Equals(tempeleEstart) Then
                        tempSeekCountGroup = k
                        Exit For
                    End If
                Next
                ' Shared chain: only a header is written, its Lpstart set to the earlier copy, and
                ' no minis or elements are duplicated.
                If tempSeekCountGroup <> 0 Then
                    If ii = SeekCountGroup Then
                        E_Groupdata.Lpafter = IntPtr.Zero
                        E_Groupdata.LpBefore = TempBufgroupBefore
                        TempBoad.Bog = tempgroupBefore
                    Else
                        If ii = 1 Then
                            E_Groupdata.Lpafter = TempBoad.Noa + Marshal.SizeOf(GetType(M_GroupData))
                            ' The first group links back to the ID-0 group at Sog when ungrouped
                            ' records were copied, and to nothing otherwise.
                            If SeekCount = 0 Then
                                E_Groupdata.LpBefore = IntPtr.Zero
                            Else
                                E_Groupdata.LpBefore = TempBoad.Sog
                            End If
                        Else
                            E_Groupdata.Lpafter = TempBoad.Noa + Marshal.SizeOf(GetType(M_GroupData))
                            E_Groupdata.LpBefore = TempBufgroupBefore
                        End If
                    End If

                    E_Groupdata.Lpstart = ShapeSumi(tempSeekCountGroup).ReadShapeStart
                    TempBufgroupBefore = tempgroupBefore
                    Call SetGroup(tempgroupBefore, E_Groupdata, Marshal.SizeOf(GetType(M_GroupData)))

                    TempBoad.Bog = TempBoad.Noa
                    TempBoad.Noa = TempBoad.Noa + Marshal.SizeOf(GetType(M_GroupData))

                ElseIf tempSeekCountGroup = 0 Then



                    '－－－－－－－－－－新規で宣言

                    ReDim Preserve ShapeSumi(UBound(ShapeSumi) + 1)
                    ' Registers the source chain and where its copy will start, right after this
                    ' header.
                    ShapeSumi(UBound(ShapeSumi)).ReadAdressSumi = tempeleEstart
                    E_Groupdata.Lpstart = TempBoad.Noa + Marshal.SizeOf(GetType(M_GroupData))
                    ShapeSumi(UBound(ShapeSumi)).ReadShapeStart = E_Groupdata.Lpstart

                    If ii = SeekCountGroup Then

                        E_Groupdata.Lpafter = IntPtr.Zero
                        E_Groupdata.LpBefore = TempBufgroupBefore
                        TempBoad.Bog = tempgroupBefore
                    Else

                        If ii = 1 Then

                            E_Groupdata.Lpafter = TempBoad.Noa + Marshal.SizeOf(GetType(M_GroupData)) + Marshal.SizeOf(GetType(M_MinData)) * E_Groupdata.uiCount
                            If SeekCount = 0 Then
                                E_Groupdata.LpBefore = IntPtr.Zero

                            Else
                                E_Groupdata.LpBefore = TempBoad.Sog
                            End If

                        Else
                            E_Groupdata.Lpafter = TempBoad.Noa + Marshal.SizeOf(GetType(M_GroupData)) + Marshal.SizeOf(GetType(M_MinData)) * E_Groupdata.uiCount
                            E_Groupdata.LpBefore = TempBufgroupBefore
                        End If
                    End If

                    TempBufgroupBefore = tempgroupBefore
                    Call SetGroup(tempgroupBefore, E_Groupdata, Marshal.SizeOf(GetType(M_GroupData)))

                    TempBoad.Bog = TempBoad.Noa
                    TempBoad.Noa = TempBoad.Noa + Marshal.SizeOf(GetType(M_GroupData))

                    ' Copies the group's minis and elements as in the ungrouped pass, but the
                    ' source cursor tempeleEstart follows the source minis' Lpafter, and cID is
                    ' raised by one for each copied mini.
                    For i = 1 To E_Groupdata.uiCount
                        GetMim2(E_Mindata, tempeleEstart)                     'STRUCT
                        tempeleEstart = E_Mindata.Lpafter
                        tempmimBefore = TempBoad.Noa
                        tempmimEststart = E_Mindata.Lpstart
                        E_Mindata.Lpstart = TempBoad.Noa + Marshal.SizeOf(GetType(M_MinData))

                        If i = E_Groupdata.uiCount Then
                            E_Mindata.Lpafter = IntPtr.Zero
                            E_Mindata.LpBefore = TempBufBefore
                            TempBoad.Boc = tempmimBefore
                        Else
                            ' While linking the first mini of a group, a next address at or beyond
                            ' IntPtrExtensions.MaxValue ends the copy at once, leaving TempBoad
                            ' with the records written so far.
                            If i = 1 Then
                                '次の要素データのアドレスが上限を超える場合は中止
                                If Not IntPtrExtensions.CompareTo(TempBoad.Noa + Marshal.SizeOf(GetType(M_MinData)) + Marshal.SizeOf(GetType(DataElement)) * E_Mindata.uiCount, IntPtrExtensions.MaxValue()) >= 0 Then
                                Else
                                    Exit Sub

                                End If
                                E_Mindata.Lpafter = TempBoad.Noa + Marshal.SizeOf(GetType(M_MinData)) + Marshal.SizeOf(GetType(DataElement)) * E_Mindata.uiCount
                                E_Mindata.LpBefore = IntPtr.Zero
                                '次の要素データをセット
                            Else
                                E_Mindata.Lpafter = TempBoad.Noa + Marshal.SizeOf(GetType(M_MinData)) + Marshal.SizeOf(GetType(DataElement)) * E_Mindata.uiCount
                                E_Mindata.LpBefore = TempBufBefore
                            End If
                        End If
                        TempBufBefore = tempmimBefore
                        TempBoad.cID = TempBoad.cID + 1
                        Call SetMim(tempmimBefore, E_Mindata, Marshal.SizeOf(GetType(M_MinData)))
                        TempBoad.Boc = TempBoad.Noa
                        TempBoad.Noa = TempBoad.Noa + Marshal.SizeOf(GetType(M_MinData))

                        For j = 1 To E_Mindata.uiCount

                            tempeleBefore = TempBoad.Noa
                            GetEle2(Databuff1, tempmimEststart)             '数字の移動先アドレスをGETだけで適応　PUTでなく
                            tempmimEststart = Databuff1.Lpafter             '　次のアドレスを取得

                            If j = E_Mindata.uiCount Then
                                Databuff1.Lpafter = IntPtr.Zero
                                Databuff1.LpBefore = TempBoad.Noa - Marshal.SizeOf(GetType(DataElement))
                                TempBoad.Boe = tempeleBefore

                            Else
                                If j = 1 Then
                                    Databuff1.Lpafter = TempBoad.Noa + Marshal.SizeOf(GetType(DataElement))
                                    Databuff1.LpBefore = IntPtr.Zero
                                Else
                                    Databuff1.Lpafter = TempBoad.Noa + Marshal.SizeOf(GetType(DataElement))
                                    Databuff1.LpBefore = TempBoad.Noa - Marshal.SizeOf(GetType(DataElement))
                                End If
                            End If

                            Call SetEle(tempeleBefore, Databuff1, Marshal.SizeOf(GetType(DataElement)))
                            TempBoad.Boe = TempBoad.Noa
                            TempBoad.Noa = TempBoad.Noa + Marshal.SizeOf(GetType(DataElement))
                        Next

                    Next
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Pastes TempBoad back into the current drawing through MemoryDataEdit. It creates a first
    ''' layer when needed, checks that the data area and group count can take the block, then walks
    ''' TempBoad's groups: records from the ID-0 group join the drawing's ungrouped chain, and each
    ''' real group becomes a new group. Every pasted record goes onto the working layer. A failure
    ''' after the checks jumps to pastDataError, which reports it and calls UndoOnly(2).
    ''' </summary>
    Public Sub WinPast()
        '========================================================================
        '	機	能	:	領域指定コピー
        '	戻り値	:	なし
        '	備	考	:	
        '	関	数	:	
        '------------------------------------------------------------------------
        '	履	歴	:	2005.12.16
        '========================================================================
        '	変数定義

        Dim source_group As M_GroupData
        Dim source_min As M_MinData
        Dim source_ele As DataElement
        Dim SetGroupData As M_GroupData
        Dim SetMinData As M_MinData
        Dim SetEleData As DataElement
        Dim tempGroupAddress As IntPtr
        Dim tempMinAddress As IntPtr
        Dim tempEleAddress As IntPtr
        Dim tempGroupAddress_next As IntPtr
        Dim tempMinAddress_next As IntPtr
        Dim tempEleAddress_next As IntPtr
        Dim tempGroupId As Short
        Dim tempShapeStart As IntPtr
        Dim tempMinStart As IntPtr
        Dim isCreateFirstLayer As Boolean
        Dim i, j, k As Integer

        On Error GoTo pastDataError

        ' A zero Sog means nothing has been copied.
        If TempBoad.Sog.Equals(IntPtr.Zero) Then
            Exit Sub
        End If

        Dim isDataMemoryMaxOver As Boolean
        Dim isDataMemoryMinusMaxOver As Boolean
        Dim targetLayerID As Short
        isCreateFirstLayer = False
        ' A first layer created here is deleted again on each capacity failure below, so a
        ' rejected paste does not leave it behind.
        If (checkLayerDataExists(Eizumenid)) Then
            Call CreateFirstLayer(Eizumenid)
            isCreateFirstLayer = True

            UndoLayerTableData.Clear()
            UndoLayerFlag = True
        Else
            UndoLayerFlag = False
        End If
        'データエリアチェック
        If (checkDataMemorySizeOver(CInt(IntPtrExtensions.Decrement(TempBoad.Noa, TempBoad.Som)), isDataMemoryMaxOver, isDataMemoryMinusMaxOver)) Then
            ' checkDataMemorySizeOver is passed the block's byte size, Noa - Som. A False result
            ' shows str1333 and stops; True with isDataMemoryMinusMaxOver set stops with str1333
            ' when isDataMemoryMaxOver is also set and str1080 otherwise; True with
            ' isDataMemoryMinusMaxOver clear lets the paste go on.
            If (isDataMemoryMinusMaxOver = True) Then
                If (isDataMemoryMaxOver = True) Then
                    MsgBox(My.Resources.str1333)
                    If isCreateFirstLayer Then
                        deleteLayerFromLayerID(0, Eizumenid)
                    End If
                Else
                    MsgBox(My.Resources.str1080)
                    If isCreateFirstLayer Then
                        deleteLayerFromLayerID(0, Eizumenid)
                    End If
                End If
                Exit Sub
            End If
        Else
            MsgBox(My.Resources.str1333)
            If isCreateFirstLayer Then
                deleteLayerFromLayerID(0, Eizumenid)
            End If
            Exit Sub
        End If

        'グループエリアチェック
        If (checkGroupCountOver(TempBoad.Gid, isDataMemoryMaxOver, isDataMemoryMinusMaxOver)) Then
            ' Same three outcomes for the group count, checked against TempBoad.Gid.
            If (isDataMemoryMinusMaxOver = True) Then
                If (isDataMemoryMaxOver = True) Then
                    MsgBox(My.Resources.str1333)
                    If isCreateFirstLayer Then
                        deleteLayerFromLayerID(0, Eizumenid)
                    End If
                Else
                    MsgBox(My.Resources.str1080)
                    If (isCreateFirstLayer) Then
                        deleteLayerFromLayerID(0, Eizumenid)
                    End If
                End If
                Exit Sub
            End If
        Else
            MsgBox(My.Resources.str1333)
            If (isCreateFirstLayer) Then
                deleteLayerFromLayerID(0, Eizumenid)
            End If
            Exit Sub
        End If

        ' All pasted records go onto the working layer, whatever layer they came from.
        targetLayerID = getWorkingLayerID(layerTableData(Eizumenid))

        tempGroupAddress = TempBoad.Sog
        ' Gid counts only real groups, so 0 to Gid covers them plus the ID-0 group; when no ID-0
        ' group was copied the last pass meets a zero address and stops.
        For i = 0 To TempBoad.Gid
            If tempGroupAddress.Equals(IntPtr.Zero) Then
                Exit For
            End If

            '１．編集オブジェクトのグループデータ内容にデータバッファを設定(読み出し)
            GetGroup2(source_group, tempGroupAddress)

            If (source_group.uiGroupID <> 0) Then
                ' A new group gets the ID one above the drawing's current Gid and starts empty
                ' with no offset; SetNewGroupData returns its address in tempGroupAddress_next.
                tempGroupId = Etmemory(Eizumenid).Gid + 1
                SetGroupData.Initialize()
                SetGroupData.uiCount = 0
                SetGroupData.OfsetX = 0.0#
                SetGroupData.OfsetY = 0.0#
                SetGroupData.LinkCopyCount = 0
                SetGroupData.LinkCopySourceGroupID = 0

                '最終データの後にデータを追加
                If (MemoryDataEdit.SetNewGroupData(tempGroupId, tempGroupAddress_next, SetGroupData) = False) Then
                    GoTo pastDataError
                End If
            Else
                '新グループIDセット（編集オブジェクト格納元でも処理可）
                If (MemoryDataEdit.GetTargetGroupLasetMimPtr(0, tempShapeStart, tempMinStart, True)) Then
                    ' ID-0 data is appended to the drawing's existing ungrouped chain;
                    ' tempMinStart comes back from GetTargetGroupLasetMimPtr and is used later for
                    ' the bounds reset.
                    tempGroupId = 0
                Else
                    GoTo pastDataError
                End If
            End If

            '3．もう一つのＬＯＯＰ
            '-------------------------------------------------------------------
            tempMinAddress = source_group.Lpstart
            For j = 1 To source_group.uiCount
                If tempMinAddress.Equals(IntPtr.Zero) Then
                    Exit For
                End If

                '３．１．編集オブジェクトのミニデータ内容にデータバッファを設定(読み出し)
                GetMim2(source_min, tempMinAddress)

                '複写先のデータを設定する
                SetMinData.Initialize()

                SetMinData.uiGroupID = tempGroupId
                SetMinData.uiLayerID = targetLayerID
                SetMinData.uiCount = 0

                ' Each mini is created empty; SetNewElementData then appends to it through
                ' tempMinAddress_next.
                If (MemoryDataEdit.SetNewMimData(tempMinAddress_next, SetMinData) = False) Then
                    GoTo pastDataError
                End If

                tempEleAddress = source_min.Lpstart

                For k = 1 To source_min.uiCount

                    If tempEleAddress.Equals(IntPtr.Zero) Then
                        Exit For
                    End If

                    GetEle2(source_ele, tempEleAddress)

                    ' Only the fields set below carry over; any other DataElement field, such as
                    ' Reserve, keeps the value Initialize gave it.
                    SetEleData.Initialize()

                    ''''要素データセット
                    SetEleData.uiType = source_ele.uiType
                    SetEleData.X1 = source_ele.X1
                    SetEleData.Y1 = source_ele.Y1
                    SetEleData.X2 = source_ele.X2
                    SetEleData.Y2 = source_ele.Y2
                    SetEleData.angle = source_ele.angle
                    SetEleData.Uiflag = source_ele.Uiflag
                    SetEleData.UiVCut = source_ele.UiVCut

                    SetEleData.TextValue = source_ele.TextValue
                    SetEleData.TextIndex = source_ele.TextIndex
                    SetEleData.TextAlign = source_ele.TextAlign
                    SetEleData.TextAlign_X = source_ele.TextAlign_X
                    SetEleData.TextAlign_Y = source_ele.TextAlign_Y

                    If (MemoryDataEdit.SetNewElementData(tempMinAddress_next, tempEleAddress_next, SetEleData) = False) Then
                        GoTo pastDataError
                    End If

                    '次のアドレスを取得
                    tempEleAddress = source_ele.Lpafter
                Next
                tempMinAddress = source_min.Lpafter
            Next

            '通常グループのグループボックスは最後に設定する。
            If (tempGroupId = 0) Then
                '通常のグループであれば
                Call reSetGroupBoundingBox(tempMinStart)
            Else
                ' Bounds are rebuilt once all records of a group are in: from tempMinStart for
                ' ID-0 data, from the new group's address otherwise.
                Call reSetGroupBoundingBox(tempGroupAddress_next)
            End If

            tempGroupAddress = source_group.Lpafter

        Next

        ' Marks the drawing as read, refreshes the menus through BottanSet and reloads the line
        ' data at the current scale before invalidating.
        If (Not (TempBoad.Sog.Equals(IntPtr.Zero))) Then
            jele3(Eizumenid).First_Read = True
            BottanSet()
            Dataread2.Mread2(Eizumenid, SsRitu)
            EDrawObj.Invalidate(False)
        End If

        Exit Sub
' Reached from any runtime error and from each failed MemoryDataEdit call; dataMaxCountOverErr
' picks the message before UndoOnly(2) runs.
pastDataError:

        If dataMaxCountOverErr Then
            MsgBox(My.Resources.str1080)
        Else
            MsgBox(My.Resources.str1333)
        End If
        Call UndoOnly(2)
    End Sub

    ''' <summary>
    ''' Draws the work-area frame onto the figure's background image. With WK_Flag set the frame has
    ''' the work-area size in blue; otherwise the user paper size in lime. Kaijo True draws it in
    ''' the canvas background colour, painting over an earlier frame. WK_Flag 1 draws a circle of
    ''' the frame width; any other value draws a rectangle whose edges outside the view are moved to
    ''' just beyond it.
    ''' </summary>
    Public Sub WK_Box(ByRef Kaijo As Boolean)
        '========================================================================
        '	機	能	:
        '	戻り値	:	
        '	備	考	:	
        '	関	数	:	(呼び出し関数）　EDrawObj_zoom_menu_Click（使用関数）
        '	拡	張	:
        '------------------------------------------------------------------------
        '	履	歴	:	2005.01.27
        '========================================================================
        '	変数定義
        Dim I_High As Single
        Dim I_Wide As Single
        Dim I_Min_X As Single        '１．カーソル原点座標Ｘ＝ｓｒｃＹ＝Ｙ
        Dim CrlKin As Integer
        Dim K_Y1 As Single
        Dim X_Max1 As Double        '１．カーソル原点座標Ｘ＝ｓｒｃＹ＝Ｙ
        Dim Y_Max1 As Double
        Dim Y_Max2 As Double
        Dim cenG As System.Drawing.Graphics = Nothing
        Dim boxPen As System.Drawing.Pen = Nothing
        '処理
        '------------------------------------------------------------------------
        On Error GoTo BoxError
        Call EDrawObj.Invalidate(False)

        With UNewfig(Eizumenid)
            cenG = System.Drawing.Graphics.FromImage(.BackgroundImage)
            '１．画面解像度にあうように変更
            '２．拡張色設定で
            X_Max1 = CDbl(VB6Compatibility.FromPixelsX(.ClientRectangle.Width, VB6Compatibility.ScaleMode.Millimeters))
            Y_Max1 = CDbl(VB6Compatibility.FromPixelsY(.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters))
            Y_Max2 = CDbl(VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters))

            If jele3(Eizumenid).WK_Flag Then
                ' Sizes are in drawing units; dividing by SsRitu gives screen millimetres.
                I_Wide = jele3(Eizumenid).WK_HL / SsRitu
                I_High = jele3(Eizumenid).WK_VR / SsRitu
                CrlKin = ColorTranslator.ToOle(Color.Blue)
            Else
                I_Wide = ErUserWidth / SsRitu
                I_High = ErUserHeight / SsRitu
                CrlKin = ColorTranslator.ToOle(Color.Lime)
            End If

            If Kaijo Then
                '１．新ＢＯＸを作り前面のＢＯＸを消す
                CrlKin = ColorTranslator.ToOle(EDrawObj.BackColor)

            End If
            ' K_Y1 is the screen Y, from the top, of the drawing origin: canvas height minus
            ' Kiteny.
            I_Min_X = jele3(Eizumenid).Kitenx
            K_Y1 = Y_Max2 - jele3(Eizumenid).Kiteny
            boxPen = New System.Drawing.Pen(ColorTranslator.FromOle(CrlKin))

            ' The circle's bounding square starts at the origin X and rises I_Wide above K_Y1.
            If jele3(Eizumenid).WK_Flag = 1 Then
                'WK_Flag=１は用紙サイズ枠
                '１．円として描画
                cenG.DrawEllipse(boxPen, CType(VB6Compatibility.ToPixelsX(I_Min_X, VB6Compatibility.ScaleMode.Millimeters), Single), CType(VB6Compatibility.ToPixelsY(K_Y1 - I_Wide, VB6Compatibility.ScaleMode.Millimeters), Single), CType(VB6Compatibility.ToPixelsX(I_Wide, VB6Compatibility.ScaleMode.Millimeters), Single), CType(VB6Compatibility.ToPixelsY(I_Wide, VB6Compatibility.ScaleMode.Millimeters), Single))


            Else
                Dim WKMinx, WKWideX As Single
                Dim WKMiniy, WKWidey As Single

                ' X cases: a frame starting left of the view and reaching past five view widths
                ' becomes a span from -5 mm two view widths wide; one starting inside but reaching
                ' that far keeps its left edge and gets the same width; one starting left of the
                ' view but ending sooner keeps its true right edge, at least 1 mm wide; anything
                ' else is drawn as it is.
                If I_Min_X < 0 And I_Min_X + I_Wide > X_Max1 * 5 Then
                    WKWideX = X_Max1 * 2
                    WKMinx = -5
                ElseIf I_Min_X > 0 And I_Min_X + I_Wide > X_Max1 * 5 Then
                    WKMinx = jele3(Eizumenid).Kitenx
                    WKWideX = X_Max1 * 2
                ElseIf I_Min_X < 0 And I_Min_X + I_Wide < X_Max1 * 5 Then
                    WKMinx = -5
                    If I_Wide + (I_Min_X + 5) < 0 Then
                        WKWideX = 1
                    Else
                        WKWideX = I_Wide + (I_Min_X + 5)
                    End If

                Else
                    WKMinx = jele3(Eizumenid).Kitenx
                    WKWideX = I_Wide
                End If


                ' The Y cases move a top or bottom edge that lies outside the canvas to just
                ' beyond it while keeping the visible edge. In the default case, with canvas
                ' height 200, Kiteny 15 and I_High 100, the rectangle runs from screen Y 85 to
                ' 185, rising from the origin.
                If K_Y1 < 0 And K_Y1 + I_High > Y_Max1 Then

                    WKWidey = Y_Max1 * 2
                    WKMiniy = Y_Max1 + 5
                ElseIf K_Y1 > 0 And K_Y1 - I_High < 0 Then

                    WKMiniy = K_Y1
                    If K_Y1 > Y_Max2 Then

                        WKMiniy = Y_Max2 + 10
                    End If
                    WKWidey = WKMiniy + Y_Max2 + 10
                ElseIf K_Y1 > 1000 And K_Y1 - I_High < Y_Max1 Then
                    WKMiniy = Y_Max2 + 10
                    WKWidey = I_High - (K_Y1 - WKMiniy)
                Else
                    WKMiniy = Y_Max2 - jele3(Eizumenid).Kiteny
                    WKWidey = I_High

                End If
                cenG.DrawRectangle(boxPen, CType(VB6Compatibility.ToPixelsX(WKMinx, VB6Compatibility.ScaleMode.Millimeters), Single), CType(VB6Compatibility.ToPixelsY(WKMiniy - WKWidey, VB6Compatibility.ScaleMode.Millimeters), Single), CType(VB6Compatibility.ToPixelsX(WKWideX, VB6Compatibility.ScaleMode.Millimeters), Single), CType(VB6Compatibility.ToPixelsY(WKWidey, VB6Compatibility.ScaleMode.Millimeters), Single))

            End If
            ' Errors before this line leave the release to the lines after BoxError.
            cenG.Dispose()
            cenG = Nothing
        End With
BoxError:
        If boxPen IsNot Nothing Then boxPen.Dispose()
        If cenG IsNot Nothing Then cenG.Dispose()
    End Sub

    ''' <summary>
    ''' Moves the drawing's data so the work-area origin becomes the view origin. The offset is the
    ''' difference of the two origins times SsRitu, in drawing units: Kitenx 30, WK_KitenX 10 and
    ''' SsRitu 2 give move_x 40. After moveAllDataPos, Kitenx/Kiteny take the work-area origin and
    ''' the view is redrawn. Any error skips the remaining steps.
    ''' </summary>
    Public Sub WK_Draw()
        '========================================================================
        '	機	能	:	作業領域用投影領域の再描画
        '	引	数	:	なし　基点の数値にて図面データを表示更新
        '	戻り値	:
        '	備	考	:	
        '	拡	張	:	モニタ用にＮｅｗ＿ＷｋＢｏｘ
        '------------------------------------------------------------------------
        '	　	1997/11/9(Sun)
        '========================================================================
        '	■変数定義
        '========================================================================
        '	処理
        '------------------------------------------------------------------------
        On Error GoTo endsyori

        UNewfig(Eizumenid).H_flag = 0         '編集タイプフラグの初期化

        E_FirstAdress = Etmemory(Eizumenid).Sof

        '１．移動距離
        Dim move_x As Single = CSng(jele3(Eizumenid).Kitenx - UNewfig(Eizumenid).WK_KitenX) * SsRitu
        Dim move_y As Single = CSng(jele3(Eizumenid).Kiteny - UNewfig(Eizumenid).WK_KitenY) * SsRitu

        Call moveAllDataPos(Eizumenid, move_x, move_y)

        ' The origin is replaced only after the data has moved, since move_x and move_y were
        ' computed from the old origin.
        jele3(Eizumenid).Kitenx = UNewfig(Eizumenid).WK_KitenX
        jele3(Eizumenid).Kiteny = UNewfig(Eizumenid).WK_KitenY

        MDIForm1.all_view_menu.Enabled = True

        Call DrawDataSet()
        EDrawObj.Cursor = MDIForm1.tempMouseIcon

endsyori:
    End Sub

    ''' <summary>
    ''' Turns the work area off. The order matters: WK_Box(True) erases the frame while WK_Flag
    ''' still selects the work-area size, then the flag is cleared and WK_Box(False) draws the paper
    ''' frame in its place.
    ''' </summary>
    Public Sub WK_Kaijo()
        '========================================================================
        '	機	能	:	作業領域解除ルーチン
        '	戻り値	:	
        '	備	考	:	
        '	関	数	:	WorkAreaYoto（使用関数）
        '------------------------------------------------------------------------
        '	履	歴	:	1997/11/11	(Tue)
        '========================================================================
        '	■変数定義
        '========================================================================
        '	処理
        '------------------------------------------------------------------------
        With EDrawObj
            .WK_KitenX = 0
            .WK_KitenY = 0
            .Old_Work_Type = jele3(Eizumenid).WK_Flag       'WK_FLAG情報に１あればＸフィギュアは又戻ってくる
        End With
        Call WK_Box(True)
        jele3(Eizumenid).WK_Flag = 0
        Call WK_Box(False)
    End Sub

    ''' <summary>
    ''' Fits the zoom to the paper with 50 added to each dimension, or to the work area when one is
    ''' set; with no work area and a zero paper size it only shows a message. The new scale goes
    ''' into both NowRitu and SsRitu, the pick tolerance SelectGosa follows as 2 * SsRitu, and the
    ''' origin is reset to 15 mm before the redraw.
    ''' </summary>
    Public Sub Zoom_WE()
        '========================================================================
        '	機	能	:	画面表示倍率を画面幅に合わす
        '			:	Match the picture viewing powers to the picture width.
        '	処理説明	:	作業領域エリアがなければ画面全体の幅に
        '			:	In case of no working area, the whole picture width is selected.
        '　					作業領域エリアが指定されている場合その大きさに
        '			:	In case any working area is designated, the size is selected.
        '	備	考	:	
        '	　					1997/10/05(Sun)
        '	------------------------------------------------------------------------
        '	履	歴	:	1997/10/02(Thu)……CHANGE    	・　共通部品のＩＦ導線情報を削除して使い魔改造
        '	　					1997/11/13(Thu)        ・　ＳＳＲＩＴＵの変化で共通部品もＯＫになった
        '	　					1999/01/05 ・WKエリア名称中止
        '========================================================================
        '	■変数定義
        Dim Sa_ritsu As Single
        '========================================================================
        '	処理
        '----------------------------------------------------------------------------

        If jele3(Eizumenid).WK_Flag = 0 Then       ' If not selecting work area
            ' Both paper dimensions must be non-zero; And evaluates both sides.
            If ErUserWidth <> 0 And ErUserHeight <> 0 Then

                Sa_ritsu = RituSettei(ErUserWidth + 50, ErUserHeight + 50)

            Else
                MsgBox(My.Resources.str1132)
                Exit Sub
            End If
        Else
            Sa_ritsu = RituSettei(jele3(Eizumenid).WK_HL, jele3(Eizumenid).WK_VR)
        End If
        EDrawObjGraphic.Clear(Color.White)
        jele3(Eizumenid).NowRitu = Sa_ritsu '新倍率セット
        SsRitu = Sa_ritsu
        SelectGosa = 2 * SsRitu
        jele3(Eizumenid).Kitenx = 15
        jele3(Eizumenid).Kiteny = 15

        If EDrawObj.H_flag = 10 Then
            Call KomentReNew(2)
            Call E_DataEdit.komentout(16)
        End If
        Call DrawDataSet()
    End Sub

    ''' <summary>
    ''' Fits the zoom to all data: SeekMinimam gives the extents, 5 is added to the width before
    ''' RituSettei, and the origin is placed so the data's lower-left corner lands 10 mm from the
    ''' left and 13 mm from the bottom. Example: EsMinix 100 at SsRitu 2 gives Kitenx -40, and -40 +
    ''' 100 / 2 = 10.
    ''' </summary>
    Public Sub Zoom_E()
        '========================================================================
        '	機	能	:	編集対象を全面に表示
        '	備	考	:	
        '------------------------------------------------------------------------
        '	履	歴	:	1997/10/02(Thu)
        '========================================================================
        '	■変数定義
        Dim I_High As Single
        Dim I_Wide As Single
        Dim Sa_ritsu As Single

        '========================================================================
        '	処理

        '------------------------------------------------------------------------
        Call SeekMinimam()

        Call EDrawObjGraphic.Clear(Color.White)


        ' An empty drawing leaves all extents at 0, so RituSettei gets width 5 and height 0.
        I_Wide = (EsMaxx + 5) - EsMinix    '編集対象の幅
        I_High = EsMaxy - EsMiniy    '編集対象の高さ
        Sa_ritsu = RituSettei(I_Wide, I_High)

        jele3(Eizumenid).NowRitu = Sa_ritsu   '新倍率セット
        SsRitu = Sa_ritsu
        SelectGosa = 2 * SsRitu   '選択誤差値を新倍率暫定的に２Ｍｍからスタート
        jele3(Eizumenid).Kitenx = -EsMinix / SsRitu + 10
        jele3(Eizumenid).Kiteny = -EsMiniy / SsRitu + 8 + 5

        If EDrawObj.H_flag = 10 Then
            Call KomentReNew(2)
            Call E_DataEdit.komentout(16)
        End If

        Call DrawDataSet()


        ' Only the X extents are cleared afterwards; EsMiniy and EsMaxy keep the values from
        ' SeekMinimam.
        EsMinix = 0.0#
        EsMaxx = 0.0#
    End Sub

    ''' <summary>
    ''' Multiplies the current scale by Z_Ep and redraws; the origin is not touched, so the drawing
    ''' origin keeps its screen position while everything else scales around it. With NowRitu 2 and
    ''' Z_Ep 0.5 the new SsRitu is 1. SelectGosa is updated only after DrawDataSet has run.
    ''' </summary>
    Public Sub Zoom_x_2(ByRef Z_Ep As Single)
        '========================================================================
        '	機	能	:	ズーム倍率が変わった時の再表示
        '			:	The re-display of when zoom power has changed
        '	処理説明	:	1．表示倍率をブレインカウント分WHILEでLOOP処理（当サブルーチンでは２回なので変化アリ）
        '	技術説明	:	1．表示倍率テーブルのポインター（エイシアード３９）から
        '			:	　新編集倍率を取得
        '	関	数	:	$
        '	処理説明	:	1．新しく取得した編集倍率が現在の編集倍率と異なっていれば
        '			:	2．描画部を一旦クリア
        '	　					1．Nowriteに新編集倍率をセット
        '	　					2．Sweetにすし固定情報を取得
        '	　					1．SsRITUに図形表示倍率を格納
        '	　					1．Sweet・Nowriteをセット先にセット
        '	　					1．SsRITUに図形表示倍率を格納
        '			:	3．描画部を一旦クリア
        '	　					1．Nowriteに新編集倍率をセット
        '	　					2．Sweetにすし固定情報を取得
        '	　					1．SsRITUに図形表示倍率を格納
        '			:	1．共通部品のＩＦ導入情報を削除して使い魔改造
        '	拡	張	:
        '------------------------------------------------------------------------
        '	履	歴	:	1997.10.02	CHG	(thu)
        '	　					1997/11/13(Thu)    ・　ＳＳＲＩＴＵの変化で共通部品門ＯＫになった
        '	　					1999/02/22(Mon)     ・　スクロールアクセスのためにエーカーを変更
        '	work_movev横⇒現在座標Ｘ
        '	work_moveh縦⇒現在座標Ｙ
        '========================================================================
        '	変数定義
        Dim Seekritu As Single

        Seekritu = jele3(Eizumenid).NowRitu * Z_Ep
        SsRitu = Seekritu     '倍率分だけ新倍率を求める
        jele3(Eizumenid).NowRitu = SsRitu  '確認済み大幅に簡素化

        Call DrawDataSet()
        SelectGosa = 2 * SsRitu
    End Sub


    ''' <summary>
    ''' Looks through the elements of the selected ungrouped records (SeekCatchdata, not the
    ''' selected groups) for the kinds flagged in targetUiType, setting the matching flags in
    ''' resultUiType. With checkAllMim False it returns True at the first match; otherwise it scans
    ''' everything and returns False, leaving the findings in resultUiType. It also returns False
    ''' when nothing is selected. Flags are only ever set, so resultUiType has to start cleared for
    ''' it to reflect this call alone.
    ''' </summary>
    Public Function CheckSeekCatchDataUiType(ByVal targetUiType As TuiTypeData, ByRef resultUiType As TuiTypeData, ByVal checkAllMim As Boolean) As Boolean
        '   機        能：選択されている要素のタイプを見る
        '   引        数：targetUiType 調べたいタイプ
        '          resultUiType　選択要素内のタイプ
        '          checkAllMim     すべてのデータを返すよう処理する
        '   戻  り  値：見つかった時点で中断した場合 ＝true
        '            ：ラインタイプのみ
        '   処理説明  ：targetUiTypeの値をもとに該当するものがあればTrueを、
        '             　resultUiTypeに見つかればデータを格納する
        '			    checkAllMimがTrueの場合すべてをチェックする
        '			 　その他の場合、見つかった時点で処理を中断し返す
        '   備        考：
        '   関連関数
        '   履        歴：2001.04.25
        '　			July 12th 2007
        '
        '


        Dim returnValue As Boolean
        Dim tempMim As M_MinData
        Dim tempEle As DataElement
        Dim i, j As Integer
        Dim tempStartAddress As IntPtr
        Dim loopStart As Integer

        returnValue = True

        ' Exit Function here leaves the function with its default result, False.
        If UBound(SeekCatchdata) = 0 Then
            returnValue = False
            Exit Function
        End If

        'そのアドレスよりミニデータ要素データを取り出してくる

        loopStart = SeekCount

        For j = 1 To loopStart

            'とりだしたミニデータのアドレス情報先頭の要素データのアドレスを取り出す
            GetMim2(tempMim, SeekCatchdata(j))

            '次にミニデータをとりだす
            tempStartAddress = tempMim.Lpstart

            ' uiCount elements are followed from Lpstart through each element's Lpafter.
            For i = 0 To tempMim.uiCount - 1

                '要素データのタイプをみる
                GetEle2(tempEle, tempStartAddress)

                Select Case tempEle.uiType
                    Case 1
                        If targetUiType.Line = True Then
                            resultUiType.Line = True
                            If checkAllMim = False Then
                                Return returnValue
                            End If
                        End If
                    Case 2
                        If targetUiType.Arc = True Then
                            resultUiType.Arc = True
                            If checkAllMim = False Then
                                Return returnValue
                            End If
                        End If
                    Case 3
                        If targetUiType.Circle = True Then
                            resultUiType.Circle = True
                            If checkAllMim = False Then
                                Return returnValue
                            End If
                        End If
                    Case 4
                        If targetUiType.Ellipse = True Then
                            resultUiType.Ellipse = True
                            If checkAllMim = False Then
                                Return returnValue
                            End If
                        End If
                    Case 5
                        If targetUiType.Spline = True Then
                            resultUiType.Spline = True
                            If checkAllMim = False Then
                                Return returnValue
                            End If
                        End If
                    ' Types 5 and 6 both report as Spline; types outside 1 to 7 are ignored.
                    Case 6
                        If targetUiType.Spline = True Then
                            resultUiType.Spline = True
                            If checkAllMim = False Then
                                Return returnValue
                            End If
                        End If

                    Case 7
                        If targetUiType.Text = True Then
                            resultUiType.Text = True
                            If checkAllMim = False Then
                                Return returnValue
                            End If
                        End If
                End Select

                tempStartAddress = tempEle.Lpafter

            Next

        Next

        ' Reached with checkAllMim True or when no requested kind was found; the result is False
        ' in both cases.
        returnValue = False
        Return returnValue

    End Function

End Module

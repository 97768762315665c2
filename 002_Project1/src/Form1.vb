' An MDI child window for one drawing: it keeps the shared globals (eizumenid, EDrawObj, SsRitu,
' SelectGosa) pointed at itself by reloading eizumenid from Me.Tag and fetching its object through
' UNewfig in the Load, Activated, GotFocus, Resize, Deactivate and closing handlers. Mouse and key
' events convert pixel positions to millimetres and pass them to whatever object E_DataEdit
' currently holds, which is replaced with a fresh EditData whenever ShokikaFlag comes back True.
' Zooming replays a synthetic left down, left up and right down at a point. Both scroll bars rest
' at 10, so each scroll step becomes a signed offset for Move_RL or Move_UD. Closing may ask to
' save and can cancel back to the previously current drawing, and FormClosed frees the memory
' block that Load allocated.
Option Strict Off
Option Explicit On
Friend Class Form1
	Inherits System.Windows.Forms.Form

    Public S_B_Flag As Boolean
    ''' <summary>
    ''' Backing store for the H_flag property; the setter narrows the Single value into this Short.
    ''' </summary>
    Public rH_flag As Short
    Public ECatchHoseiX As Single
    Public ECatchHoseiY As Single
    Public CatchFlag As Short
    Public EDrawFlag As Boolean
    Public F_down As Boolean
    Public IDBEfore As Short
    Public ECurrentOBJ
    Public EsMfilename As String
    Public EsMDT2FilePath As String
    Public Gyoukount As Short
    Public FormSaveCheck As Boolean
    Public EHeight As Single
    Public CurFont As Integer
    Public Old_Work_Type As Short
    Public vScrollFlag As Boolean
    Public vMoveDrect As Short

    Public CurrentX As Single
    Public CurrentY As Single

    ''DXFペン用
    Public drawPen As Pen

    ''' <summary>
    ''' MouseDown is attached with AddHandler here, not by a Handles clause, so Form1_MouseDown runs
    ''' on real clicks and on the synthetic calls from KeyDown and MouseWheel.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.MdiParent = MDIForm1
        MDIForm1.Show()
        AddHandler Me.MouseDown, AddressOf Form1_MouseDown
    End Sub

    Public Property DontRewriteDB As Boolean
        Get
            Return rDontRewriteDB
        End Get
        Set(ByVal Value As Boolean)
            rDontRewriteDB = Value
        End Set
    End Property

    Public Property WK_KitenY As Single
        Get
            Return rWK_KitenY
        End Get
        Set(ByVal Value As Single)
            rWK_KitenY = Value
        End Set
    End Property

    Public Property WK_KitenX As Single
        Get
            Return rWK_KitenX
        End Get
        Set(ByVal Value As Single)
            rWK_KitenX = Value
        End Set
    End Property


	''' <summary>
	''' Any nonzero mode disables Cut, Copy, Paste, Undo and Redo on the toolbar. Zero re-derives
	''' each one: Copy and Cut need a selection, Paste needs a clipboard buffer and a current
	''' drawing, and Undo and Redo mirror their buffers' UnRedo flags.
	''' </summary>
	Public Property H_flag As Single
		Get
            Return rH_flag
        End Get
        Set (ByVal Value As Single)
            rH_flag = Value

            If Value <> 0 Then

                MDIForm1.Toolbar1.Items.Item("Cut").Enabled = False
                MDIForm1.Toolbar1.Items.Item("Copy").Enabled = False
                MDIForm1.Toolbar1.Items.Item("Past").Enabled = False
                MDIForm1.Toolbar1.Items.Item("Undo").Enabled = False
                MDIForm1.Toolbar1.Items.Item("Redo").Enabled = False

            Else

                ' Copy and Cut are enabled as soon as either counter is nonzero, for example
                ' SeekCount 0 and SeekCountGroup 3.
                If SeekCount = 0 And SeekCountGroup = 0 Then
                    MDIForm1.Toolbar1.Items.Item("Copy").Enabled = False
                    MDIForm1.Toolbar1.Items.Item("Cut").Enabled = False
                Else
                    MDIForm1.Toolbar1.Items.Item("Copy").Enabled = True
                    MDIForm1.Toolbar1.Items.Item("Cut").Enabled = True
                End If

                ' Paste is enabled only when TempBoad.Sog holds something and Eizumenid is also
                ' set; the toolbar key is spelled "Past".
                If (debug_m.TempBoad.Sog = Nothing) Then
                    MDIForm1.Toolbar1.Items.Item("Past").Enabled = False
                Else
                    If (debug_m.Eizumenid <> Nothing) Then
                        MDIForm1.Toolbar1.Items.Item("Past").Enabled = True
                    Else
                        MDIForm1.Toolbar1.Items.Item("Past").Enabled = False
                    End If
                End If

                MDIForm1.Toolbar1.Items.Item("Redo").Enabled = RedoBuf.UnRedo
                MDIForm1.Toolbar1.Items.Item("Undo").Enabled = UndoBuf.UnRedo

            End If

        End Set
    End Property
    Private rDontRewriteDB As Boolean
    ''' <summary>
    ''' The fields below hold per-form state shared between the mouse handlers.
    ''' </summary>
    Dim First_M_flag As Short
    ''' <summary>
    ''' Position of the last mouse-up after MouseDWcrl has adjusted Mouse_DownX and Mouse_DownY.
    ''' </summary>
    Dim DownX, DownY As Single
    Dim M_copybase As Integer
    Dim movex, movey As Single
    Dim kai As Short
    Dim SeekBX, SeekBY As Single
    Dim rWK_KitenX, rWK_KitenY As Single
    ''' <summary>
    ''' Set by MouseMove once a left-button drag with a selection passes the 2 mm threshold; MouseUp
    ''' reads it to choose the copy or move path, then clears it.
    ''' </summary>
    Private KaniFlag As Boolean

    'フォームクローズAPI処理
    Dim Qunload As Boolean

    Dim saveYes As Short
    Dim saveYesf As Boolean

    ''' <summary>
    ''' True while a scroll bar event is in progress, so that ValueChanged does not snap the bar
    ''' back to 10 mid-scroll.
    ''' </summary>
    Dim scrollingV As Boolean
    Dim scrollingH As Boolean

    Public SaveMaxRows As Short

    ''' <summary>
    ''' Makes this window the current drawing. It reloads the zoom ratio and sets SelectGosa to
    ''' twice that ratio (SsRitu 1.5 gives 3), then redraws only if EDrawFlag was cleared.
    ''' </summary>
    Private Sub Form1_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

        eizumenid = Me.Tag
        EDrawObj = Nothing
        EDrawObj = UNewfig(eizumenid)
        UnloadFlag = 0
        SsRitu = jele3(eizumenid).NowRitu
        SelectGosa = 2 * SsRitu

        Call BottanSet()

        'スクロールバーの有効化
        VScroll1.Enabled = True
        HScroll1.Enabled = True

        scrollingV = False
        scrollingH = False

        Me.Cursor = MDIForm1.tempMouseIcon
        FormSetup()
        Call SetObjectGraphics(UNewfig(eizumenid))

        '**** DXF読込時のフォームが作成される時の描画

        If ReadFlag Then

            ' The flag is cleared before NewRead so that later activations do not read the data
            ' again.
            ReadFlag = False

            NewRead()

        Else

            Dim w As Integer
            Dim h As Integer

            w = EDrawObj.RituBox.Width
            h = EDrawObj.RituBox.Height

            ' The old bitmap is disposed before a new one of the current box size replaces it, so
            ' repeated activations do not hold onto stale images.
            If Not IsNothing(EDrawObj.RituBox.Image) Then
                EDrawObj.RituBox.Image.Dispose()
            End If
            EDrawObj.RituBox.Image = New Bitmap(w, h)

            Dim RituGraphic As Graphics
            RituGraphic = Graphics.FromImage(EDrawObj.RituBox.Image)
            Using RituBrush As New SolidBrush(EDrawObj.RituBox.ForeColor)
                ' The box shows "G" when Grid_Ctl is True and "F" otherwise.
                If (jele3(eizumenid).Grid_Ctl = True) Then
                    RituGraphic.Clear(EDrawObj.RituBox.BackColor)
                    RituGraphic.DrawString("G", EDrawObj.RituBox.Font, RituBrush, 0, 0)
                Else
                    RituGraphic.Clear(EDrawObj.RituBox.BackColor)
                    RituGraphic.DrawString("F", EDrawObj.RituBox.Font, RituBrush, 0, 0)
                End If
            End Using
            ' The Tombo toolbar tooltip and the menu text switch between two resource strings,
            ' depending on Tomboflag.
            If (jele3(eizumenid).TomboInfoStruct.Tomboflag = True) Then
                MDIForm1.Toolbar1.Items.Item("Tombo").ToolTipText = My.Resources.str1244
                MDIForm1.tombo_recognition_menu.Text = My.Resources.str1244
            Else
                MDIForm1.Toolbar1.Items.Item("Tombo").ToolTipText = My.Resources.str1243
                MDIForm1.tombo_recognition_menu.Text = My.Resources.str1243
            End If

            Call RituGraphic.Dispose()

        End If
        '***** For NEW MEMORY DATA READ*********
        If EDrawObj.EDrawFlag = False Then
            Call DrawDataSet()
            ' In mode 10, KomentReNew runs and is followed by a synthetic ShiftKey release, which
            ' sends KeyUp on to komentout.
            If EDrawObj.H_flag = 10 Then
                Call KomentReNew(1)
                Call Form1_KeyUp(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.ShiftKey))
            End If
            EDrawObj.EDrawFlag = True
        End If
        '******************************************
	End Sub
	
	''' <summary>
	''' While the form is being disposed nothing is touched. Otherwise the globals are reset with
	''' GlobalIni and the scroll bars are disabled, so only the active child scrolls.
	''' </summary>
	Private Sub Form1_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
		
		If Me.Disposing = True Then Exit Sub
		eizumenid = Me.Tag
        EDrawObj = Nothing
        EDrawObj = UNewfig(eizumenid)
        Call SetObjectGraphics(EDrawObj)
		'スクロールバーの無効化
		VScroll1.Enabled = False
		HScroll1.Enabled = False
		SsRitu = jele3(eizumenid).NowRitu
		Call GlobalIni()
		Me.Cursor = System.Windows.Forms.Cursors.Arrow
		
	End Sub

	''' <summary>
	''' Refocusing only repoints the shared globals and restores the drawing cursor; it does not
	''' redraw.
	''' </summary>
	Private Sub Form1_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.GotFocus
		eizumenid = Me.Tag
        EDrawObj = Nothing
        EDrawObj = UNewfig(eizumenid)
        Call SetObjectGraphics(EDrawObj)
		'画面取得時にマウスカーソルをコントロールデータに設定
        Me.Cursor = MDIForm1.tempMouseIcon

    End Sub
	
	''' <summary>
	''' Escape restores layer 6 in mode 11 and resets the globals. Other keys scroll, zoom, or drive
	''' the current edit object.
	''' </summary>
	Private Sub Form1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' Modifier bits are shifted down (Shift 1, Control 2, Alt 4), so Shift = 4 below means Alt
		' alone.
		Dim Shift As Short = eventArgs.KeyData \ &H10000
        Dim cy, cx As Single
		If KeyCode = System.Windows.Forms.Keys.Escape Then
            If EDrawObj.H_flag = 11 Then
                jele3(eizumenid).LayerData(6).View = SaveLayer.View
                jele3(eizumenid).LayerData(6).Color = SaveLayer.Color
            End If
            Call GlobalIni()

		Else
            
            ' Arrow keys pan unless the mode is 10. Left and Up pass +1, Right and Down pass -1,
            ' the same as one scroll-bar step.
            If EDrawObj.H_flag <> 10 Then

                If KeyCode = System.Windows.Forms.Keys.Left Then
                    Call Move_RL(1)
                End If
                If KeyCode = System.Windows.Forms.Keys.Right Then
                    Call Move_RL(-1)
                End If
                If KeyCode = System.Windows.Forms.Keys.Up Then
                    Call Move_UD(1)
                End If
                If KeyCode = System.Windows.Forms.Keys.Down Then
                    Call Move_UD(-1)
                End If
            End If
            ' After the zoom menu action runs, a left click, release and right click are replayed
            ' at the client centre in pixels, for example (400, 300) for an 800×600 client area.
            If KeyCode = System.Windows.Forms.Keys.PageUp Or KeyCode = System.Windows.Forms.Keys.PageDown Then
                If KeyCode = System.Windows.Forms.Keys.PageUp Then
                    MDIForm1.zoomup_view_menu_Click(Nothing, New System.EventArgs())
                Else
                    MDIForm1.zoomdown_view_menu_Click(Nothing, New System.EventArgs())
                End If


                cx = Me.ClientRectangle.Width / 2
                cy = Me.ClientRectangle.Height / 2

                Call Form1_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 0, cx, cy, 0))
                Call Form1_MouseUp(Me, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 0, cx, cy, 0))
                Call Form1_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Right, 0, cx, cy, 0))
            End If

            If Shift = 4 Then
                If KeyCode = System.Windows.Forms.Keys.A Then

                    ' Alt+A calls ParamSet only for modes that are nonzero and below 11.
                    If EDrawObj.H_flag <> 0 Then
                        If EDrawObj.H_flag < 11 Then
                            Call E_DataEdit.ParamSet()
                        End If
                    End If

                End If
			End If
            ' In mode 11 a False result from Shumirate puts layer 6 back, empties both selection
            ' arrays, zeroes the bounds and returns the form to mode 0.
            If EDrawObj.H_flag = 11 Then
                Dim AnserFlagBool As Boolean = False
                If Not Shumirate(AnserFlagBool) Or KeyCode = System.Windows.Forms.Keys.Escape Then
                    jele3(eizumenid).LayerData(6).View = SaveLayer.View
                    jele3(eizumenid).LayerData(6).Color = SaveLayer.Color
                    Call GlobalIni()

                    '''初期化処理手動
                    SeekCountGroup = 0
                    ReDim SeekCatchGroup(0)
                    SeekCount = 0
                    ReDim SeekCatchdata(0)
                    ESeekminix = 0
                    ESeekmaxx = 0

                    EDrawObj.H_flag = 0
                    MDIForm1.ToolStripStatusLabel2.Text = ""
                    CatchFlag = 0
                    Exit Sub
                End If
            ElseIf EDrawObj.H_flag = 16 Or EDrawObj.H_flag = 21 Then
                ' In modes 16 and 21 Return commits through RetDown. If that raised ShokikaFlag, a
                ' fresh EditData takes over.
                If KeyCode = System.Windows.Forms.Keys.Return Then
                    Call E_DataEdit.RetDown()
                    If ShokikaFlag = True Then
                        Call ReleaseEditData()
                        E_DataEdit = New EditData
                        ShokikaFlag = False
                    End If
                End If
            End If
        End If

    End Sub


    ''' <summary>
    ''' Key releases matter only in mode 10, where the key code goes to komentout. The Shift value
    ''' computed here is not read.
    ''' </summary>
    Private Sub Form1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Under Mono the release of a menu shortcut (Ctrl+F) still comes here while fview has its
        ' preview PictureBox in EDrawObj.
        If Type.GetType("Mono.Runtime") IsNot Nothing AndAlso TypeOf EDrawObj Is PictureBox Then Exit Sub
        If EDrawObj.H_flag = 10 Then
            Call E_DataEdit.komentout(KeyCode)
        End If

    End Sub


    ''' <summary>
    ''' Because of On Error Resume Next, a step that fails is skipped and the rest of the setup
    ''' still runs.
    ''' </summary>
    Private Sub Form1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim RetCode As Integer
        Dim tmp As Integer

        On Error Resume Next

        Me.Refresh()
        TextLineArea.Parent = Me
        LineBox.Parent = Me

        ' Tag fixes this form to the drawing number that is current at creation; every other
        ' handler compares eizumenid with it.
        Me.Tag = eizumenid
        Me.Text = My.Resources.str1029 & eizumenid

        EDrawObj = UNewfig(eizumenid)
        Call SetObjectGraphics(EDrawObj)

        ' Each new window starts with a plain EditData as its edit object.
        E_DataEdit = New EditData

        Call InitOperation()
        DontRewriteDB = False

        drawPen = New Pen(Me.ForeColor)

        ' The text line marker is sized to 2 mm square, converted to pixels.
        TextLineArea.Width = VB6Compatibility.ToPixelsX(2.0#, VB6Compatibility.ScaleMode.Millimeters)
        TextLineArea.Height = VB6Compatibility.ToPixelsY(2.0#, VB6Compatibility.ScaleMode.Millimeters)

        jele3(eizumenid).Initialize(DefDXF)

        jele3(eizumenid).LayerData(5).View = True
        jele3(eizumenid).LayerData(4).ReadColor = 12640511
        jele3(eizumenid).LayerData(5).ReadColor = 12640511

        ' Kitenx and Kiteny start at 20 mm. MouseMove subtracts them when it shows coordinates.
        jele3(eizumenid).Kitenx = 20
        jele3(eizumenid).Kiteny = 20

        Call ZumenShokika()

        ReDim TextData(0)

        ' A handle is read from the vertical ruler, a value is sent to the ruler with ERlineH, and
        ' the first handle is then passed to DeleteObject.
        RetCode = Draw_m.SendMessage(UNewfig(eizumenid).rulerV.Handle, &H31, 0, 0)

        CurFont = Draw_m.SendMessage(EDrawObj.Handle, &H31, 0, 0)
        tmp = Draw_m.SendMessage(UNewfig(eizumenid).rulerV.Handle, 48, ERlineH, 0)

        Call Draw_m.DeleteObject(RetCode)
        tmp = Draw_m.SetTextAlign(Me.Handle.ToInt32, &H18)

        ' A zero-filled block of lmemoryspace bytes is allocated and locked, and its pointer is
        ' kept in Som. FormClosed unlocks and frees it.
        Etmemory(eizumenid).Som = GlobalLock(GlobalAlloc(GMEM_ZEROINIT, lmemoryspace))
        First_M_set(Etmemory(eizumenid).Som, lmemoryspace)
        Call InitCondMCB()

        'ユーザー定義幅と高さの読込
        ErUserWidth = INIFileData.Plotter.UserWidth
        ErUserHeight = INIFileData.Plotter.UserHeight

    End Sub

    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Maximising happens after the form is shown, once the MDI parent has laid it out.
        Me.WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>
    ''' Converts the pointer to millimetres, moves the snap cursor, shows the position in drawing
    ''' units, and forwards drags to the edit object.
    ''' </summary>
    Private Sub Form1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        ' Mouse button values are shifted down so that Left gives 1, Right 2 and Middle 4; Button
        ' = 1 means the left button alone.
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim sx As Single = VB6Compatibility.FromPixelsX(eventArgs.X, VB6Compatibility.ScaleMode.Millimeters)
        Dim sy As Single = VB6Compatibility.FromPixelsY(eventArgs.Y, VB6Compatibility.ScaleMode.Millimeters)
        Dim modifyX As Single
        Dim modifyY As Single

        Dim resX As Integer
        Dim resY As Integer

        On Error GoTo ErrLabel

        '最初のカレントMDIフォーム起動時の実行回避
        If eizumenid <> CShort(Me.Tag) Then Exit Sub

        ' Drawing is pointed at LineBox for the cursor work and switched back to EDrawObj further
        ' down.
        Call SetObjectGraphics(EDrawObj.LineBox)

        EDrawObjGraphic.TextRenderingHint = Drawing.Text.TextRenderingHint.AntiAlias


        ' スナップカーソル処理 
        Call MouseDWcrlM(sx, sy)
        Call CursolMove(sx, sy)

        ' Values are scaled by SsRitu, rounded at hundredths, and Y is flipped. With sx 50, Kitenx
        ' 20 and SsRitu 2, X shows 60; with a client height of 200 mm, sy 50 and Kiteny 20, Y
        ' shows 260.
        resX = CInt((sx - jele3(eizumenid).Kitenx) * SsRitu * 100)
        resY = CInt((VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - sy - jele3(eizumenid).Kiteny) * SsRitu * 100)

        modifyX = resX / 100
        modifyY = resY / 100

        MDIForm1.ToolStripStatusLabel3.Text = "X:" & modifyX & "--Y:" & modifyY

        If Button = 1 Then

            ' -------------------------------------------------------------------------------
            '   START　'漢字選択機能追加時に修正 2015/08/19
            ' -------------------------------------------------------------------------------
            If Seekflag Or H_flag = 9 Then

                E_DataEdit.SeekBox_draw(sx, sy)


                ' -------------------------------------------------------------------------------
                '   END　'漢字選択機能追加時に修正 2015/08/19
                ' -------------------------------------------------------------------------------

            ElseIf H_flag = 0 Then

                ' In mode 0 with a selection, a drag starts only once the pointer is more than 2
                ' mm from WK_HL horizontally or from WK_VR vertically. Both reference values are
                ' read from jele3(0).
                KaniFlag = False

                '2002/08/26 修正
                If SeekCount <> 0 Or SeekCountGroup <> 0 Then
                    If System.Math.Abs(jele3(0).WK_HL - (sx - jele3(eizumenid).Kitenx)) > 2 Then
                        Call E_DataEdit.Drag_Draw(sx, VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - sy, Shift)
                        KaniFlag = True
                    ElseIf System.Math.Abs(jele3(0).WK_VR - (VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - sy - jele3(eizumenid).Kiteny)) > 2 Then
                        Call E_DataEdit.Drag_Draw(sx, VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - sy, Shift)
                        KaniFlag = True
                    End If
                End If

            End If
        ElseIf H_flag = 1 Then
            Call E_DataEdit.DXF_Drag_Draw(sx, VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - sy, Shift)
        ElseIf EditMode = "K" Then
            Call E_DataEdit.Drag_Draw(sx, VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - sy, Shift)
        End If

        Call SetObjectGraphics(EDrawObj)


        ' The layer dialog opens once on the next move after the flag is set, and only when
        ' CheckLayerDataExists returns 0. The flag is cleared in either case.
        If LayerDialogOpen_DXFView_PosSet Then
            If CheckLayerDataExists(eizumenid) = 0 Then
                Call My.Forms.LayerDialog.ShowDialog()
                My.Forms.LayerDialog.Dispose()
            Else

            End If

            LayerDialogOpen_DXFView_PosSet = False
        End If

        Exit Sub
' Any error ends the handler without a message.
ErrLabel:

    End Sub

	''' <summary>
	''' Finishes a click: snaps the release point, then either completes a drag-copy or move, or
	''' passes the point to the edit object's second step.
	''' </summary>
	Private Sub Form1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim sx As Single = VB6Compatibility.FromPixelsX(eventArgs.X, VB6Compatibility.ScaleMode.Millimeters)
		Dim sy As Single = VB6Compatibility.FromPixelsY(eventArgs.Y, VB6Compatibility.ScaleMode.Millimeters)
		Dim preX As Single
		Dim preY As Single
		
		Dim Lf As New LayerDialog

		On Error GoTo ErrLabel
		
        ' The modifier state is published globally before the guard, so other code sees it even
        ' when this window is not current.
        EShift = Shift

        '最初のカレントMDIフォーム起動時の実行回避
        If eizumenid <> CShort(Me.Tag) Then Exit Sub

		' The previous press position is kept so that a redraw can be skipped when the pointer
		' barely moved.
		preX = Mouse_DownX
		preY = Mouse_DownY

		Mouse_DownX = sx
		Mouse_DownY = sy
		Call MouseDWcrl()
		DownX = Mouse_DownX
		DownY = Mouse_DownY
        If H_flag = 0 Then

            ' A drag that passed the threshold swaps in an EditCopy. Ctrl or Ctrl+Shift (Shift 2
            ' or 3) copies at the Y-flipped point; otherwise EditMode is "K" during Edit_point1,
            ' which receives the unflipped Y.
            If KaniFlag = True Then

                ReleaseEditData()
                E_DataEdit = New EditCopy

                If Shift = 2 Or Shift = 3 Then
                    CType(E_DataEdit, EditCopy).KaniCopy(DownX, VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - DownY)
                Else
                    EditMode = "K"
                    CType(E_DataEdit, EditCopy).Edit_point1(DownX, DownY, Shift)
                End If

                EditMode = ""
                If ShokikaFlag = True Then
                    Call ReleaseEditData()
                    E_DataEdit = New EditData
                    ShokikaFlag = False
                End If
                KaniFlag = False

            Else

                Call E_DataEdit.Edit_point2(DownX, DownY)

                If ShokikaFlag = True Then
                    Call ReleaseEditData()
                    E_DataEdit = New EditData
                    ShokikaFlag = False
                End If
            End If

            ' Redraws only if the release is more than 2 mm from the previous point in either
            ' axis; 10 to 13 redraws, 10 to 11.5 does not.
            If Math.Abs(preX - DownX) > 2 Or Math.Abs(preY - DownY) > 2 Then
                Call DrawDataSet()
            End If

        Else
            Call E_DataEdit.Edit_point2(DownX, DownY)

            If ShokikaFlag = True Then
                Call ReleaseEditData()
                E_DataEdit = New EditData
                ShokikaFlag = False
            End If
        End If

        ' Works like the move-time dialog flag, but uses LayerDialogOpen_DXFView and the local
        ' dialog instance.
        If LayerDialogOpen_DXFView Then
            If CheckLayerDataExists(eizumenid) = 0 Then
                Call Lf.ShowDialog()
                Lf.Dispose()

            Else

            End If

            LayerDialogOpen_DXFView = False
        End If

ErrLabel:
    End Sub

    ''' <summary>
    ''' Wheel zoom. sx and sy stay in pixels because they feed synthetic mouse events.
    ''' </summary>
    Private Sub Form1_MouseWheel(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Me.MouseWheel
        Dim deltanum As Integer = eventArgs.Delta
        Dim sx As Single = eventArgs.X
        Dim sy As Single = eventArgs.Y

        On Error GoTo ErrLabel

        Call ViewMenuSet()

        ' A positive delta gives Zoomparam 0.5 and a negative or zero delta gives 1.5. Mode 9 is
        ' set before the left down, left up and right down are replayed at the pointer.
        If deltanum > 0 Then
            E_DataEdit.Zoomparam = 0.5
        Else
            E_DataEdit.Zoomparam = 1.5
        End If

        EDrawObj.H_flag = 9
        Call Form1_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 0, sx, sy, 0))
        Call Form1_MouseUp(Me, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 0, sx, sy, 0))
        Call Form1_MouseDown(Me, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Right, 0, sx, sy, 0))
ErrLabel:
    End Sub


    ''' <summary>
    ''' Closing asks whether to save when there is content and FormSaveCheck is set. A failed save
    ''' or Cancel keeps the window open and makes the previous drawing current again.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        '旧UnLoad
        Dim P As String

        ' Only the first close in a round records CurId and calls NewEdit; UnloadFlag -1 blocks
        ' repeats until a cancel resets it to 0.
        If UnloadFlag = 0 Then
            CurId = eizumenid
            EDrawObj = Nothing
            EDrawObj = UNewfig(eizumenid)
            Call SetObjectGraphics(EDrawObj)
            UnloadFlag = -1
            Call NewEdit()
        End If
        ' Qunload marks a close of a window that was not the current drawing; a cancel then resets
        ' the cursor to the arrow.
        If eizumenid <> CShort(Me.Tag) Then
            Qunload = True 
        End If
        eizumenid = Me.Tag
        EDrawObj = Nothing
        EDrawObj = UNewfig(eizumenid)
        Call SetObjectGraphics(EDrawObj)
        Dim bfn As Short
        Dim intTemp As Short
        Dim EDrawObj2
        ' bfn and EDrawObj2 keep this form's number and object, so they can be put back if the
        ' globals change while the message box is open.
        bfn = eizumenid
        EDrawObj2 = Nothing
        EDrawObj2 = UNewfig(bfn)
        EDrawObj2 = EDrawObj


        If Etmemory(eizumenid).Soc <> Nothing And FormSaveCheck = True Then
            P = My.Resources.str1030
            intTemp = MsgBox(P, MsgBoxStyle.YesNoCancel, Text)

            If intTemp = vbYes Then
                If eizumenid <> bfn Then
                    eizumenid = bfn
                    EDrawObj = EDrawObj2
                    Call SetObjectGraphics(EDrawObj)
                End If
                Dim End_flag As Boolean = True
                ' MDT2SaveMain is called with End_flag True. A False result cancels the close and
                ' restores the drawing in CurId as current, with its ratio and buttons.
                If MDT2SaveMain(End_flag) = False Then
                    eizumenid = CurId
                    EDrawObj = Nothing
                    EDrawObj = UNewfig(eizumenid)
                    Call SetObjectGraphics(EDrawObj)
                    SsRitu = jele3(eizumenid).NowRitu
                    SelectGosa = 2 * SsRitu

                    If Qunload = True Then
                        Qunload = False
                        Me.Cursor = Cursors.Arrow
                    End If

                    Cancel = True
                    UnloadFlag = 0
                    BottanSet()
                    EDrawObj.Activate()
                End If

                '書込み処理
                saveYesf = True

            ElseIf intTemp = vbCancel Then
                eizumenid = CurId
                EDrawObj = Nothing
                EDrawObj = UNewfig(eizumenid)
                Call SetObjectGraphics(EDrawObj)
                SsRitu = jele3(eizumenid).NowRitu
                SelectGosa = 2 * SsRitu
                Me.Cursor = MDIForm1.tempMouseIcon

                If Qunload = True Then
                    Qunload = False

                    Me.Cursor = Cursors.Arrow
                End If

                Cancel = True

                UnloadFlag = 0
                BottanSet()
                EDrawObj.Activate()

            End If

        End If

        ' Cancel is a local copy, so it must be written back here for the close to be stopped.
        eventArgs.Cancel = Cancel

    End Sub

    ''' <summary>
    ''' Re-lays out the window for its new size. Only the active child redraws at once; the others
    ''' are marked for a redraw when next activated.
    ''' </summary>
    Private Sub Form1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize

        ' Tag is still empty during construction, before Load sets it.
        If IsNothing(Me.Tag) Then Exit Sub
        '最初のカレントMDIフォーム起動時の実行回避
        If eizumenid <> CShort(Me.Tag) Then Exit Sub

        eizumenid = Me.Tag
        EDrawObj = Nothing
        EDrawObj = UNewfig(eizumenid)

        Me.Cursor = MDIForm1.tempMouseIcon
        SsRitu = jele3(eizumenid).NowRitu
        SelectGosa = 2 * SsRitu
        Call FormSetup()
        Call SetObjectGraphics(EDrawObj)

        If IsNothing(MDIForm1.ActiveMdiChild) = False Then
            If Me.Tag <> MDIForm1.ActiveMdiChild.Tag Then

                EDrawObj.VScroll1.Enabled = False
                EDrawObj.HScroll1.Enabled = False
                EDrawObj.EDrawFlag = False
            Else

                ' The active window is cleared and redrawn in full. EDrawFlag is set only when Sog
                ' holds data.
                EDrawObjGraphic.Clear(EDrawObj.BackColor)
                Call SetFigColor()

                Call DrawDataSet()
                If EDrawObj.H_flag = 10 Then
                    Call KomentReNew(1)
                    Call Form1_KeyUp(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.ShiftKey))
                End If
                If Etmemory(eizumenid).Sog <> Nothing Then
                    EDrawObj.EDrawFlag = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Clears undo and redo if they belong to this drawing, drops its layer table rows, marks it
    ''' deleted, and frees the Load memory block.
    ''' </summary>
    Private Sub Form1_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '旧UnLoad
        eizumenid = Me.Tag

        EDrawObj = UNewfig(eizumenid)
        Call SetObjectGraphics(EDrawObj)


        If UndoBuf.FigId = eizumenid Then
            MDIForm1.undo_edit_menu.Enabled = False
            MDIForm1.Toolbar1.Items.Item("Undo").Enabled = False
            MDIForm1.redo_edit_menu.Enabled = False
            MDIForm1.Toolbar1.Items.Item("Redo").Enabled = False
            UndoBuf.UnRedo = False
            RedoBuf.UnRedo = False
        End If

        LayerDataEdit.deleteLayerTableDataFromZumenID(eizumenid)

        jele3(eizumenid).Delete = -1
        Call GlobalUnlock(Etmemory(eizumenid).Som)
        Call GlobalFree(Etmemory(eizumenid).Som)
        Call Memory_shokika()

        ' When CheckFig returns False, the current number drops to 0 and editing is switched off.
        If CheckFig() = False Then
            eizumenid = 0
            Call Edit_off()
        End If
    End Sub

    ''' <summary>
    ''' The bar rests at 10, so the offset is 10 minus the new value. A value of 9 passes 1, like
    ''' the Left key, and 11 passes -1; 10 does nothing.
    ''' </summary>
    Private Sub HScroll1_Change(ByVal newScrollValue As Integer)
        Dim lng As Short
        If (newScrollValue - 10) < 0 Then
            lng = Math.Abs((newScrollValue - 10))
            Call Move_RL(lng)
        ElseIf (newScrollValue - 10) > 0 Then
            lng = -(newScrollValue - 10)
            Call Move_RL(lng)
        End If

    End Sub

    Private Sub rulerH_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles rulerH.MouseMove

    End Sub

    Private Sub rulerh_Paint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.PaintEventArgs) Handles rulerH.Paint

    End Sub

    Private Sub rulerv_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        Call RulerSpanWriteV()

    End Sub

    Private Sub Text1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Enter

    End Sub

    Private Sub Text1_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text1.Leave

    End Sub

    ''' <summary>
    ''' Same mapping for Move_UD: 9 passes 1, like the Up key, and 11 passes -1.
    ''' </summary>
    Private Sub VScroll1_Change(ByVal newScrollValue As Integer)
        Dim lng As Short
        If (newScrollValue - 10) < 0 Then
            lng = Math.Abs((newScrollValue - 10))
            Call Move_UD(lng)
        ElseIf (newScrollValue - 10) > 0 Then
            lng = -(newScrollValue - 10)
            Call Move_UD(lng)
        End If

    End Sub


    ''' <summary>
    ''' Thumb tracking is ignored while scrollingH stays True. The closing EndScroll carries the
    ''' final value, so a whole drag is applied once. scrollingH is cleared before the reset to 10,
    ''' so the resulting ValueChanged sees 10 and does nothing.
    ''' </summary>
    Private Sub HScroll1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles HScroll1.Scroll
        scrollingH = True
        If Not (System.Windows.Forms.ScrollEventType.ThumbPosition = eventArgs.Type) And Not (System.Windows.Forms.ScrollEventType.ThumbTrack = eventArgs.Type) Then
            Call HScroll1_Change(eventArgs.NewValue)

            ''2016/03/06追加
            scrollingH = False
            HScroll1.Value = 10

        End If

    End Sub

    ''' <summary>
    ''' Mirrors the horizontal handler, using VScroll1_Change and scrollingV.
    ''' </summary>
    Private Sub VScroll1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VScroll1.Scroll
        scrollingV = True

        If Not (System.Windows.Forms.ScrollEventType.ThumbPosition = eventArgs.Type) And Not (System.Windows.Forms.ScrollEventType.ThumbTrack = eventArgs.Type) Then
            Call VScroll1_Change(eventArgs.NewValue)
            scrollingV = False

            '2016/03/05追加
            VScroll1.Value = 10

        End If


    End Sub


    ''' <summary>
    ''' Outside a scroll event, any value other than 10 is put back to 10. BeginInvoke needs a
    ''' window handle, which is why IsHandleCreated is checked first.
    ''' </summary>
    Private Sub HScroll1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HScroll1.ValueChanged
        '0と20表記にするため
        If Not scrollingH Then
            If HScroll1.Value <> 10 Then
                ' Deferred: Mono raises ValueChanged inside its own value update, which a snap made
                ' here would undo without end.
                If IsHandleCreated Then BeginInvoke(New MethodInvoker(Sub() HScroll1.Value = 10))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Vertical counterpart of the snap back to 10.
    ''' </summary>
    Private Sub VScroll1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles VScroll1.ValueChanged

        '0と20表記にするため
        If Not scrollingV Then
            If VScroll1.Value <> 10 Then
                ' Deferred: Mono raises ValueChanged inside its own value update, which a snap made
                ' here would undo without end.
                If IsHandleCreated Then BeginInvoke(New MethodInvoker(Sub() VScroll1.Value = 10))
            End If
        End If
    End Sub
End Class

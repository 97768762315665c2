' Menu handlers of the main MDI window for editing, viewing, window layout, output and file work.
' All of them share module-level state: Eizumenid picks the current drawing, UNewfig, jele3 and
' Etmemory are indexed by it, and EDrawObj is that drawing's window. E_DataEdit holds the active
' edit operation, which ReleaseEditData drops before a new one is created. Most handlers then set
' EDrawObj.H_flag and the status text so later mouse input goes to that operation. The Shown
' handler does the one-time startup, allocates the global undo, redo and work buffers and opens
' the first drawing. FormClosed frees those buffers again.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Data.OleDb
Imports Microsoft.VisualBasic.PowerPacks

Partial Class MDIForm1
	Inherits System.Windows.Forms.Form

#Disable Warning CA2213 ' Disposable fields should be disposed
#Enable Warning CA2213 ' Disposable fields should be disposed

    ''' <summary>
    ''' WithEvents lets these items be named in Handles clauses and called directly from other
    ''' handlers, as the Shown and paste handlers do.
    ''' </summary>
    Public WithEvents create_file_menu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents read_mimakifile_menu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents past_edit_menu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents edit_menu As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents toolStripStatusLabel2 As System.Windows.Forms.ToolStripStatusLabel

    ''' <summary>
    ''' Stops with a message when both selection arrays have upper bound 0, and stops when
    ''' checkLinkCopyGroup reports a link-copy group. The new EditData exists before the question,
    ''' and both answers end in GlobalIni; only Yes clears the view and runs Ch_GroupDel.
    ''' </summary>
    Public Sub groupDel_edit_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles groupDel_edit_menu.Click
        Dim i_result As Short
        Dim bMsg As String

        If UBound(SeekCatchdata) = 0 And UBound(SeekCatchGroup) = 0 Then
            bMsg = My.Resources.str1009
            MsgBox(bMsg)
            Exit Sub
        End If

        If checkLinkCopyGroup() Then
            MsgBox(My.Resources.str1285, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Call ReleaseEditData()
        E_DataEdit = New EditData

        bMsg = My.Resources.str1011
        i_result = MsgBox(bMsg, MsgBoxStyle.YesNo + MsgBoxStyle.Question)
        If i_result = MsgBoxResult.No Then
            Call GlobalIni()
        ElseIf i_result = MsgBoxResult.Yes Then
            EditMode = ""
            EDrawObj.CreateGraphics.Clear(Color.White)
            E_DataEdit.Ch_GroupDel()
            Call GlobalIni()
        End If
    End Sub

    ''' <summary>
    ''' HaichiCopy runs only when checkLinkCopyAllGroup finds no link-copy group; otherwise a
    ''' warning is shown and nothing is copied.
    ''' </summary>
    Public Sub hairetu_copy_edit_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles hairetu_copy_edit_menu.Click

        If checkLinkCopyAllGroup() Then
            MsgBox(My.Resources.str1339, MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        Call HaichiCopy()
    End Sub

    Public Sub help_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles help_menu.Click
        ' AppLang chooses between the Japanese and the other manual page; OpenPage picks how to
        ' open it on the running platform.
        If AppLang = "JP" Then
            OpenPage("https://jp.cutter-vendor.example/manual/download-manual.html")
        Else
            OpenPage("https://www.cutter-vendor.example/manual/download-manual.html")
        End If
    End Sub

    ''' <summary>Opens a web page. Mono cannot start an address itself, so under Mono the page goes to the
    ''' machine's opener (xdg-open) as an ordinary process.</summary>
    Private Shared Sub OpenPage(url As String)
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo("xdg-open", url) With {.UseShellExecute = False})
        Else
            System.Diagnostics.Process.Start(url)
        End If
    End Sub

    Public Sub henshin_config_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles henshin_config_menu.Click
        ' The modal dialog is disposed as soon as ShowDialog returns.
        HenshinSet.ShowDialog()
        HenshinSet.Dispose()
    End Sub

    Public Sub icon_window_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles icon_window_menu.Click
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    ''' <summary>
    ''' Same steps as the Yes path of the group delete, but runs Ch_Sort_Group without asking.
    ''' out_menu enables this item only when SeekCount is 0 and SeekCountGroup is 1.
    ''' </summary>
    Public Sub init_order_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles init_order_menu.Click
        Call ReleaseEditData()
        E_DataEdit = New EditData

        EditMode = ""
        EDrawObj.CreateGraphics.Clear(Color.White)
        E_DataEdit.Ch_Sort_Group()
        Call GlobalIni()
    End Sub

    Public Sub komment_edit_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles komment_edit_menu.Click

        ' Index 0 is the work slot, so the handler does nothing when no real drawing is current.
        If Eizumenid = 0 Then Exit Sub

        Call GlobalIni()

        ' GlobalIni runs first, and only then is H_flag set to 10 with the prompt shown in the
        ' status bar.
        EDrawObj.H_flag = 10

        toolStripStatusLabel2.Text = My.Resources.str1012

    End Sub

    Public Sub left_move_view_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles left_move_view_menu.Click

        ' Move_RL is called only for a real drawing, not for the work slot 0.
        If Eizumenid = 0 Then Exit Sub
        Move_RL(1)

    End Sub

    Public Sub lineup_window_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles lineup_window_menu.Click
        ' Now_Zumen is reassigned on every call, so it always holds the drawing that was current
        ' when the menu was clicked.
        Static Now_Zumen As Short
        Dim Zumen_Max As Short
        Dim Temp0 As Short

        Now_Zumen = Eizumenid
        Me.LayoutMdi(MdiLayout.TileVertical)

        Zumen_Max = UBound(jele3)
        ' Each other drawing not marked deleted is made current for a moment. Its view is set up
        ' and drawn once if EDrawFlag is still False, and its scroll bars are turned off. With
        ' drawings 1 to 3 and drawing 2 current, the loop visits 1 and 3.
        For Temp0 = 1 To Zumen_Max
            If jele3(Temp0).Delete = 0 And Temp0 <> Now_Zumen Then
                Eizumenid = Temp0

                FormSetup()

                EDrawObj = UNewfig(Eizumenid)
                SetObjectGraphics(EDrawObj)

                SsRitu = jele3(Eizumenid).NowRitu
                SelectGosa = 2 * SsRitu
                If EDrawObj.EDrawFlag = False Then
                    Call DrawDataSet()
                    EDrawObj.EDrawFlag = True
                End If

                UNewfig(Eizumenid).VScroll1.Enabled = False
                UNewfig(Eizumenid).HScroll1.Enabled = False
            End If
        Next Temp0

        ' The loop leaves the globals on the last drawing it visited, so the current drawing, its
        ' window and its ratio are restored. For example, NowRitu 3 gives SelectGosa 6.
        Eizumenid = Now_Zumen

        EDrawObj = UNewfig(Eizumenid)
        SetObjectGraphics(EDrawObj)

        SsRitu = jele3(Eizumenid).NowRitu
        SelectGosa = 2 * SsRitu

    End Sub

    ''' <summary>
    ''' Bound to Shown, so it runs when the form is first shown. On Error Resume Next makes any
    ''' failing statement in the body be skipped, with execution continuing at the next one.
    ''' </summary>
    Private Sub MDIForm1_Activated(eventSender As Object, eventArgs As EventArgs) Handles Me.Shown
        On Error Resume Next
        Dim Temp0 As Short
        Dim Temp_Value As Boolean
        Static PlotInitIn As Boolean
        Static FileShokika1 As Boolean

        ''/// ActiveMdiChild の種類により条件分け
        Temp0 = 0
        Temp_Value = False
        ' With no active child, Temp0 stays 0 and the work slot becomes current. Otherwise the
        ' child's Tag gives the drawing index.
        If IsNothing(ActiveMdiChild) Then
            Temp_Value = True
        Else
            Temp0 = ActiveMdiChild.Tag
        End If
        If Temp_Value Or Eizumenid <> Temp0 Then

            Eizumenid = Temp0

            EDrawObj = Nothing
            EDrawObj = UNewfig(Eizumenid)
            SetObjectGraphics(EDrawObj)

            SsRitu = jele3(Eizumenid).NowRitu
            SelectGosa = 2 * SsRitu

            Call BottanSet()

            ' UNewfig of the chosen index can be Nothing (for example slot 0), so the window is
            ' only set up when one exists.
            If Not IsNothing(EDrawObj) Then
                EDrawObj.VScroll1.Enabled = True
                EDrawObj.HScroll1.Enabled = True
                EDrawObj.Cursor = tempMouseIcon
                FormSetup()
            End If
        End If

        ' PlotInitIn is static, so this block runs until InitOperation succeeds once. On failure
        ' the form closes before any drawing is opened.
        If PlotInitIn = False Then
            ' Slot 0 of the drawing tables is the work slot (drag preview, reading); drawings start at 1.
            ReDim UNewfig(0) : ReDim jele3(0) : ReDim Etmemory(0)
            ' My.Computer.FileSystem.CreateDirectory does not fail when the settings folder
            ' already exists.
            EsMyDocFolder = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments) & "\" & MYSETTING_FOLDER_NAME
            My.Computer.FileSystem.CreateDirectory(EsMyDocFolder)
            InitializeINIFileData()
            InitializeCFGFileData()
            INIFileRead()
            ' On the first start the machine is chosen in Setup (InitOperation opens it).
            If Not INIReadFirst Then
                CFGFileRead(INIFileData.Plotter.UsePlotter)
                MakeMachineDBFile()
            End If
            ' Each buffer is a zero-filled block of lmemoryspace bytes, locked to get a pointer.
            ' TempBoad.Noa starts at the block's start. FormClosed unlocks and frees these same
            ' three blocks.
            UndoBuf.Adress = GlobalLock(GlobalAlloc(GMEM_ZEROINIT, lmemoryspace))
            RedoBuf.Adress = GlobalLock(GlobalAlloc(GMEM_ZEROINIT, lmemoryspace))
            TempBoad.Som = GlobalLock(GlobalAlloc(GMEM_ZEROINIT, lmemoryspace)) : TempBoad.Noa = TempBoad.Som
            PlotInitIn = InitOperation()
            ' The database menu follows EfAccessDB as left by startup, before the success check.
            DBaccess_config_menu.Enabled = EfAccessDB
            If PlotInitIn = False Then
                Me.Close()
                Exit Sub
            End If
        End If

        ' FileShokika1 limits this to the first successful Shown. Ccommand is cleared first, so
        ' create_file_menu_Click opens a new drawing; the read branch sets ReadFlag before it
        ' calls the read handler.
        If Not FileShokika1 Then
            '''=============== 先ずは初期条件入力
            Ccommand = ""

            If Ccommand = "/NP" Then
                Ccommand = ""
            End If
            If Ccommand = "" Then
                create_file_menu_Click(create_file_menu, New System.EventArgs())
            Else
                ReadFlag = True
                read_mimakifile_menu_Click(read_mimakifile_menu, New System.EventArgs())
                Ccommand = ""
            End If
            FileShokika1 = True
        End If

    End Sub

    ''' <summary>
    ''' Computes N raised to P, reduced modulo M after each multiplication so T stays below M.
    ''' Example: N=3, P=4, M=5 gives T = 3, 4, 2, 1, so the result is 1. With Option Strict Off, T
    ''' is turned into text for Integer.Parse.
    ''' </summary>
    Private Function e_code_Calc(ByVal N As ULong, ByVal P As ULong, ByVal M As ULong) As Integer
        Dim i As Integer
        Dim T As ULong
        Dim Kekka As Integer

        T = 1
        Kekka = 0

        For i = 0 To P - 1
            T = T * N
            T = T Mod M
        Next i

        Kekka = Integer.Parse(T)

        e_code_Calc = Kekka
        Exit Function


    End Function

    Private Sub MDIForm1_FormClosed(eventSender As Object, eventArgs As FormClosedEventArgs) Handles Me.FormClosed

        ' Each global block is unlocked before it is freed, using the pointers stored at startup.
        Call GlobalUnlock(RedoBuf.Adress)
        Call GlobalFree(RedoBuf.Adress)
        Call GlobalUnlock(UndoBuf.Adress)
        Call GlobalFree(UndoBuf.Adress)
        Call GlobalUnlock(TempBoad.Som)
        Call GlobalFree(TempBoad.Som)

        '起動失敗のときはCAMLINK_end()処理を行わない
        If Not Startup_Failure Then
            Call CAMLINK_end()
        End If

        ' The edit object is released and the condition form is closed after the CAMLINK step.
        Call ReleaseEditData()

        CondSet.Close()

    End Sub

    Public Sub move_edit_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles move_edit_menu.Click

        ' EditMode "K" and "" each pick a prompt; any other mode passes an empty prompt to
        ' Edit_Set. A False result leaves everything unchanged.
        Dim Messe As String = ""

        If EditMode = "K" Then
            Messe = My.Resources.str1013
        ElseIf EditMode = "" Then
            Messe = My.Resources.str1014
        End If

        If Edit_Set(Messe) = False Then Exit Sub

        ' H_flag 3 is set on the current drawing, and the old edit object is replaced by an
        ' EditCopy whose CopyMode is False.
        UNewfig(Eizumenid).H_flag = 3
        Call ReleaseEditData()
        E_DataEdit = New EditCopy
        E_DataEdit.CopyMode = False
    End Sub

    ''' <summary>
    ''' Runs when the Output menu is clicked and recomputes which items are enabled. Everything
    ''' starts disabled except plotter output, which needs a real drawing. Example: with SeekCount 0
    ''' and SeekCountGroup 1, the group setting, initial order and screen output are enabled. With
    ''' SeekCount 1 and SeekCountGroup 0, the single-item entries and screen output are enabled.
    ''' </summary>
    Public Sub out_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles out_menu.Click

        If Eizumenid = 0 Then
            outpurotta_out_menu.Enabled = False
        Else
            outpurotta_out_menu.Enabled = True
        End If

        outset_out_menu.Enabled = False
        init_order_menu.Enabled = False
        outscreen_out_menu.Enabled = False
        singleoutset_out_menu.Enabled = False
        vectorset_out_menu.Enabled = False
        divideline_out_menu.Enabled = False
        start_out_menu.Enabled = False

        If SeekCount = 0 Then

            singleoutset_out_menu.Enabled = False
            vectorset_out_menu.Enabled = False
            divideline_out_menu.Enabled = False
            start_out_menu.Enabled = False

            If SeekCountGroup = 1 Then
                outset_out_menu.Enabled = True
                init_order_menu.Enabled = True
            Else
                outset_out_menu.Enabled = False
                init_order_menu.Enabled = False
            End If

            If SeekCountGroup = 0 Then
                outscreen_out_menu.Enabled = False
            Else
                outscreen_out_menu.Enabled = True
            End If

        Else

            outset_out_menu.Enabled = False
            outscreen_out_menu.Enabled = True
            init_order_menu.Enabled = False

            If SeekCount = 1 Then
                singleoutset_out_menu.Enabled = True
                vectorset_out_menu.Enabled = True
                divideline_out_menu.Enabled = True
                start_out_menu.Enabled = True
            Else
                singleoutset_out_menu.Enabled = False
                vectorset_out_menu.Enabled = False
                divideline_out_menu.Enabled = False
                start_out_menu.Enabled = False
            End If

            ' With a group selected alongside items, the single-item entries are turned off again,
            ' whatever SeekCount is.
            If SeekCountGroup <> 0 Then
                singleoutset_out_menu.Enabled = False
                vectorset_out_menu.Enabled = False
                divideline_out_menu.Enabled = False
                start_out_menu.Enabled = False
            End If

            ' When H_flag is 15, 16, 18 or 21, every item including plotter output is disabled.
            ' outset_out_menu_Click sets 15, so these items stay off while that mode is active.
            ' This check is only made when SeekCount is not 0.
            If EDrawObj.H_flag = 15 Or EDrawObj.H_flag = 16 Or EDrawObj.H_flag = 21 Or EDrawObj.H_flag = 18 Then
                outpurotta_out_menu.Enabled = False
                outset_out_menu.Enabled = False
                init_order_menu.Enabled = False
                outscreen_out_menu.Enabled = False
                singleoutset_out_menu.Enabled = False
                vectorset_out_menu.Enabled = False
                divideline_out_menu.Enabled = False
                start_out_menu.Enabled = False
            End If

        End If

    End Sub

    Public Sub outfile_out_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles outfile_out_menu.Click
        OutputPLTFile()
    End Sub

    Public Sub outpurotta_out_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles outpurotta_out_menu.Click

        ' When CheckBaseDatabaseOpen returns True, nothing is sent.
        If CheckBaseDatabaseOpen() = True Then
            Exit Sub
        End If

        ' A drawing whose Sog is Nothing cannot be sent; a critical message is shown instead.
        If Etmemory(Eizumenid).Sog = Nothing Then
            MsgBox(My.Resources.str1144, MsgBoxStyle.Critical)
            Exit Sub
        End If

        Call GlobalIni()
        OrderInit(Etmemory(Eizumenid))

        Dim bRet As Boolean
        ' The Som pointer is taken before GerBage runs, and GerBageAfter receives it afterwards.
        Dim pOrgData As IntPtr = Etmemory(Eizumenid).Som
        GerBage()
        GerBageAfter(pOrgData)

        bRet = PlotOut()
        ' The condition form is closed after PlotOut, whatever PlotOut returns.
        CondSet.Close()

    End Sub

    Public Sub outscreen_out_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles outscreen_out_menu.Click

        ' Screen output needs at least one selection array with a nonzero upper bound.
        If UBound(SeekCatchdata) = 0 And UBound(SeekCatchGroup) = 0 Then
            Exit Sub
        End If

        ShumirateIni()

        ' Layer 6's view and colour are kept in SaveLayer, and the layer is then forced visible
        ' and red (as an OLE colour) before H_flag 11 is set.
        SaveLayer.View = jele3(Eizumenid).LayerData(6).View
        SaveLayer.Color = jele3(Eizumenid).LayerData(6).Color
        jele3(Eizumenid).LayerData(6).View = True
        jele3(Eizumenid).LayerData(6).Color = ColorTranslator.ToOle(Color.Red)

        toolStripStatusLabel2.Text = My.Resources.str1015

        EDrawObj.H_flag = 11
    End Sub

    Public Sub outset_out_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles outset_out_menu.Click

        Dim bMsg As String


        ' Requires no single items and exactly one group in the selection arrays; otherwise the
        ' click does nothing.
        If UBound(SeekCatchdata) <> 0 Then Exit Sub
        If UBound(SeekCatchGroup) <> 1 Then Exit Sub

        Call ReleaseEditData()

        E_DataEdit = New SetPointer

        ' When SetPointerIni fails, a message is shown, GlobalIni runs and H_flag is left as it
        ' was.
        If Not E_DataEdit.SetPointerIni = True Then

            bMsg = My.Resources.str1016
            MsgBox(bMsg)

            Call GlobalIni()
            Exit Sub
        End If

        toolStripStatusLabel2.Text = My.Resources.str1017

        EDrawObj.H_flag = 15
    End Sub

    ''' <summary>
    ''' Same steps as the vertical tiling handler, but with cascaded windows and an ordinary local
    ''' for the current drawing.
    ''' </summary>
    Public Sub overlap_window_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles overlap_window_menu.Click
        Dim Now_Zumen As Short
        Dim Zumen_Max As Short
        Dim Temp0 As Short

        Now_Zumen = Eizumenid
        Me.LayoutMdi(MdiLayout.Cascade)

        Zumen_Max = UBound(jele3)
        For Temp0 = 1 To Zumen_Max
            If jele3(Temp0).Delete = 0 And Temp0 <> Now_Zumen Then
                Eizumenid = Temp0

                FormSetup()

                EDrawObj = UNewfig(Eizumenid)
                SetObjectGraphics(EDrawObj)

                SsRitu = jele3(Eizumenid).NowRitu
                SelectGosa = 2 * SsRitu
                If EDrawObj.EDrawFlag = False Then
                    Call DrawDataSet()
                    EDrawObj.EDrawFlag = True
                End If

                UNewfig(Eizumenid).VScroll1.Enabled = False
                UNewfig(Eizumenid).HScroll1.Enabled = False
            End If
        Next Temp0

        Eizumenid = Now_Zumen

        EDrawObj = UNewfig(Eizumenid)
        SetObjectGraphics(EDrawObj)

        SsRitu = jele3(Eizumenid).NowRitu
        SelectGosa = 2 * SsRitu
    End Sub

    Public Sub overwrite_file_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles overwrite_file_menu.Click

        If CheckBaseDatabaseOpen() = True Then
            Exit Sub
        End If

        ' NewEdit runs before MDT2SaveMain is called with True.
        Call NewEdit()
        Call MDT2SaveMain(True)
    End Sub

    Public Sub past_edit_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles past_edit_menu.Click

        ' edit_menu_Click runs first, and past_edit_menu.Enabled is checked only after it, so the
        ' decision uses the state it leaves. Pasting happens only when H_flag is 0, and UndoSet(2)
        ' is recorded before WinPast changes the data.
        If edit_menu.Enabled = False Then Exit Sub
        Call edit_menu_Click(edit_menu, New System.EventArgs())
        If past_edit_menu.Enabled = False Then Exit Sub
        If EDrawObj.H_flag = 0 Then
            Call UndoSet(2)
            Call WinPast()
        End If
    End Sub

    Public Sub point_move_view_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles point_move_view_menu.Click
        Dim Messe_Flag As Short
        Dim Messe_Mode As String = ""

        ' Outside mode 9, the current edit object is kept in ECurrentOBJ before release, and the
        ' new MoveWin gets the old H_flag. Inside mode 9, Flag and Mode are carried over from the
        ' previous MoveWin. Example: from H_flag 3, MoveWin.Flag becomes 3, and a second click
        ' copies that 3 across again.
        If EDrawObj.H_flag <> 9 Then EDrawObj.ECurrentOBJ = E_DataEdit
        If EDrawObj.H_flag = 9 Then
            Messe_Flag = E_DataEdit.Flag
            Messe_Mode = E_DataEdit.Mode
        End If

        Call ReleaseEditData()

        E_DataEdit = New MoveWin

        If EDrawObj.H_flag <> 9 Then E_DataEdit.Flag = EDrawObj.H_flag

        If EDrawObj.H_flag = 9 Then
            E_DataEdit.Flag = Messe_Flag
            E_DataEdit.Mode = Messe_Mode
        End If

        EDrawObj.Cursor = Cursors.SizeAll
        EDrawObj.H_flag = 9

    End Sub

    Public Sub print_file_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles print_file_menu.Click
        If CheckBaseDatabaseOpen() = True Then
            Exit Sub
        End If

        sPrnSetUP()
    End Sub
    ''' <summary>
    ''' Shows the print form modelessly; On Error Resume Next lets any error from Show pass
    ''' silently.
    ''' </summary>
    Public Sub sPrnSetUP()
        On Error Resume Next

        PrintFrm.Show()

        Exit Sub

    End Sub

    Public Sub quit_file_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles quit_file_menu.Click
        ' Closing is refused while CheckBaseDatabaseOpen returns True.
        If CheckBaseDatabaseOpen() = True Then
            Exit Sub
        End If

        Me.Close()
        ' Lets pending window messages run so that the close completes before returning. (Under Mono
        ' the close is complete already, and DoEvents would drop the quit message that ends the program.)
        If Type.GetType("Mono.Runtime") Is Nothing Then Application.DoEvents()

    End Sub

    Public Sub read_file_menu_Click(eventSender As Object, eventArgs As EventArgs) Handles read_file_menu.Click

        If CheckBaseDatabaseOpen() = True Then
            Exit Sub
        End If

        Dim Flg_ok As Boolean
        Dim flg_design As Boolean

        ''''''  アクティブウィンドウが閉じられているとき（NewfigMinimizedイベント中）
        ''''''  同じ図面にアクセスしようとすると強制終了するのを回避するため
        ''''''  キュメント操作は行わない
        If UNewfig(Eizumenid).WindowState = FormWindowState.Minimized And _
            UNewfig(Eizumenid).ClientRectangle.Width = 0 And _
            UNewfig(Eizumenid).ClientRectangle.Height = 0 Then
            MsgBox(My.Resources.str1409, MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        ' From here on any error jumps to ErrorHandler, which resets the cursor, reports the error
        ' and reinitialises the view.
        On Error GoTo ErrorHandler

        Call NewEdit()

        HPGLJIKKOU = False
        fview.ShowDialog()
        fview.Dispose()

        Call ZumenLoadEdit()
        Cursor = Cursors.WaitCursor

        ' SHape_Adrs is taken from the drawing's Noa after ZumenLoadEdit and before EleShokika.
        SHape_Adrs = Etmemory(Eizumenid).Noa

        Call EleShokika()

        ' When nothing was read, the view is reinitialised and editing is reopened, skipping all
        ' the layer steps.
        If iReadcount = 0 Then
            Cursor = Cursors.Default
            Call Shokika1()
            ZumenLoadEditOn()
            Exit Sub
        End If

        Call ReleaseEditData()

        E_DataEdit = New EditData

        EDrawObj.H_flag = 1
        ' A fitting ratio is computed only when the drawing has no Sog, the grid is off and SsRitu
        ' is still 1. RituSettei works between WK_Box(True) and WK_Box(False), and the result goes
        ' into both ritu and NowRitu.
        If Etmemory(Eizumenid).Sog = Nothing Then

            If jele3(Eizumenid).Grid_ONOFF = False Then
                If SsRitu = 1 Then
                    Call WK_Box(True)
                    SsRitu = RituSettei(yokohaba, tatehaba)
                    Call WK_Box(False)
                    jele3(Eizumenid).ritu = SsRitu
                    jele3(Eizumenid).NowRitu = SsRitu
                End If
            End If
        End If
        ' Any ratio other than 1 is replaced by the drawing's NowRitu, and SelectGosa is set to
        ' twice that value.
        If SsRitu <> 1 Then SsRitu = jele3(Eizumenid).NowRitu
        SelectGosa = 2 * SsRitu

        ''''レイヤデータの読み込み
        Flg_ok = ReadLayerDataSet()

        ''''色と条件の一括変換設定
        flg_design = SetColorLayerCond()


        ' If the layer data could not be set, the view is reinitialised and the layer dialog flag
        ' is cleared. Otherwise the ruler is drawn and CatchHosei runs.
        If Flg_ok = False Then
            Call Shokika1()
            LayerDialogOpen_DXFView = False
        Else
            Call RulerDraw1()
            Call CatchHosei()
        End If

        Cursor = Cursors.Default

        ' The working drive and directory are set back to the program folder on success.
        ChDrive(My.Application.Info.DirectoryPath)
        ChDir(My.Application.Info.DirectoryPath)
        Exit Sub
' The error path also calls ZumenLoadEditOn, as the empty-read path does, so editing is reopened
' after a failed load.
ErrorHandler:
        Cursor = Cursors.Default
        MsgBox(Err.Description, MsgBoxStyle.Exclamation)
        Call Shokika1()
        ZumenLoadEditOn()
    End Sub

End Class

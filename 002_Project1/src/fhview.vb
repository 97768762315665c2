' Shows a dialog that previews an HPGL file before it is imported, drawing it into the dialog's
' own picture box. Load saves the current drawing target and drawing index, allocates and locks a
' 16 MB zero-filled global block for the preview, copies the active drawing's settings into slot 0
' and makes slot 0 active. Selecting a file reads it through HPGLBase, walks the read elements and
' draws them centred. Open or a double click hands the file, catch point, folder and unit back
' through AfterView. Closing restores the saved target and index and frees slot 0's memory, while
' DoEventsFlag, NextData, BdClickFlag and ReClickFlag coordinate with a read still running.
Imports System.Drawing.Graphics
Imports System.GC
Friend Class fhview
    Inherits System.Windows.Forms.Form

    Dim zu As String
    Dim ViewFlag As Boolean
    Dim maxx, minix, miniy, maxy As Single
    ''' <summary>
    ''' Index of the drawing that was active before the dialog opened; Eizumenid is set back to it
    ''' on commit and on close.
    ''' </summary>
    Dim Szumenid As Short
    ''' <summary>
    ''' The caller's drawing target, swapped out for vbox in Load and restored in FormClosed.
    ''' </summary>
    Dim ObjectBuf As Object
    Dim ViewHandle As IntPtr
    Dim ViewHandleLock As Integer

    ''' <summary>
    ''' Text count when the dialog opened; each preview read first trims DxfText back to this size,
    ''' dropping texts left by the previous preview.
    ''' </summary>
    Dim Textcountbuff As Short
    Dim errFlag As Boolean
    ''' <summary>
    ''' Set when the unit or auto-group option changes, so leaving the options tab re-reads the
    ''' preview with the new setting.
    ''' </summary>
    Dim TaniHenka, Gh As Boolean
    Dim BuffRitu As Single

    Public DirPath, FordaPath As String
    Dim CurViewFlag As Boolean
    Dim PreviousTab As Short

    ''' <summary>
    ''' Commits the choice to the drawing active before the dialog opened. If no catch point is
    ''' checked, the loop ends with catchid = 9.
    ''' </summary>
    Private Sub AfterView()
        EcFname = Text1.Text
        Dim i As Short
        Dim catchid As Short
        For catchid = 0 To 8 Step 1
            If CatchPoint(catchid).Checked = True Then
                Exit For
            End If
        Next catchid
        ' Must come before the writes below so the catch flag and unit go to the original drawing,
        ' not to preview slot 0.
        Eizumenid = Szumenid
        '現アクティブ図面に前面選択セット
        UNewfig(Eizumenid).CatchFlag = catchid
        EsHPGLPath = Dir1.Path
        jele3(Eizumenid).High_GDP = CByte(taniInchi3.Checked)


    End Sub

    ''' <summary>
    ''' The parameter is not read; the path always comes from File1. For a drive root such as "C:\",
    ''' the path is cut to "C:" so joining with "\" gives "C:\name" and not "C:\\name".
    ''' </summary>
    Private Sub filepath(ByRef a As String)
        Dim BuffName As String = File1.Path
        If Microsoft.VisualBasic.Right(BuffName, 1) = "\" Then
            BuffName = Microsoft.VisualBasic.Left(BuffName, 1)
            BuffName = BuffName & ":"
        End If

        Text1.Text = BuffName & "\" & File1.FileName
    End Sub

    Public ReadOnly Property zumei() As String
        Get
            zumei = zu

        End Get
    End Property

    Private Sub Auto_Renamed_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Auto_Renamed.CheckStateChanged
        ' Written to both slots so the preview and the original drawing agree.
        jele3(0).AutoGroup2 = CByte(Auto_Renamed.CheckState)
        jele3(Szumenid).AutoGroup2 = CByte(Auto_Renamed.CheckState)
        Gh = True
    End Sub

    Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
        Dir1_Change(Dir1, New System.EventArgs)
    End Sub

    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim aSum As Single
        ' While a read is running, the click only asks it to stop via NextData and returns, so the
        ' dialog stays open until a second click.
        If DoEventsFlag = True Then
            NextData = True
            DoEventsFlag = False
            Exit Sub
        End If
        AfterView()


        Me.Close()
    End Sub

    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        If DoEventsFlag = True Then
            NextData = True
            DoEventsFlag = False
            ' None keeps the dialog open when the click only interrupted a read.
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If

        ' An empty name and an empty ReadEleData leave the caller with nothing to import.
        EcFname = ""

        Shokika1()

        ReDim ReadEleData(0)

        Me.Close()
    End Sub

    Private Sub Dir1_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Dir1.Change
        File1.Path = Dir1.Path
        '絶対パス保存
        FordaPath = Dir1.Path
        ' Re-applying the pattern here is why a change in Combo1 just calls this handler.
        File1.Pattern = Combo1.Text

        filepath((File1.Path))

    End Sub

    Private Sub Dir1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Dir1.SelectedIndexChanged
        ' Shows the full path of a folder that is highlighted but not yet opened.
        If Dir1.DirList(Dir1.DirListIndex) <> Dir1.Path Then
            ToolTip1.SetToolTip(Dir1, Dir1.DirList(Dir1.DirListIndex))
            Exit Sub
        End If
    End Sub

    Private Sub Drive1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Drive1.SelectedIndexChanged
        ' If the new drive cannot be opened, the error is shown and the drive falls back to the
        ' application folder.
        On Error GoTo DriveErr2
        Dir1.Path = Drive1.Drive
        '絶対パス保存
        DirPath = Drive1.Drive
        filepath((File1.Path))
        Exit Sub
DriveErr2:
        MsgBox(Err.Description)
        Drive1.Drive = My.Application.Info.DirectoryPath

    End Sub

    Private Sub File1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles File1.SelectedIndexChanged

        Static PreviousTab As Short
        Dim i As Integer
        Dim cptr As IntPtr
        Dim mx As Single
        Dim str(0) As TextDataType
        Dim ReadOkFlag As Boolean

new_file1_select:
        TaniHenka = False
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        CurViewFlag = True
        PreviousTab = PreviousTab + 1
        If PreviousTab = 3 Then PreviousTab = 0

        ' A second selection during a read only signals NextData and returns; the running read
        ' then loops back through ReClickFlag to load the newer file.
        If DoEventsFlag = True Then
            NextData = True
            CurViewFlag = False
            Exit Sub
        End If
        ' DoEventsFlag marks a read as interruptible, but only when no double click is pending.
        If BdClickFlag = False Then
            DoEventsFlag = True
        Else
            DoEventsFlag = False
        End If

        filepath((File1.Path))
        tatehaba = 0
        yokohaba = 0
        jele3(Eizumenid).First_Read = False
        iReadcount = 0
        ' Resets the preview buffer and clears the box, so each read starts from an empty drawing.
        First_M_set(ViewHandle, &H1000000)
        EDrawObjGraphic.Clear(Color.White)

        SHape_Adrs = Etmemory(Eizumenid).Noa
        EleShokika()
        ReDim Preserve DxfText(Textcountbuff)
        TextCount = Textcountbuff
        DxfB = Nothing
        GC.Collect()
        ReadOkFlag = (New HPGLBase).hpglread(Text1.Text)
        CurViewFlag = True
        DoEventsFlag = False
        ' Success with elements draws them; success with none shows a message; failure either
        ' restarts for a newer click or ends silently.
        If ReadOkFlag = True Then
            If iReadcount <> 0 Then
                GoTo EddRead
            Else
                GoTo EddRead2
            End If
        Else
            If ReClickFlag = True Then
                ReClickFlag = False
                GoTo new_file1_select
            End If
        End If
        GoTo EddRead2
EddRead:
        DrawOBJ = True
        ' The preview draws through the layer table of drawing 0, built from the read layer as in fview.
        LayerDataEdit.ReadLayerDataSet()

        ReDim ReadEleData(iReadcount)

        ' The elements form a chain from Sof through Lpafter; they fill
        ' ReadEleData(1..iReadcount), leaving index 0 unused.
        cptr = Etmemory(Eizumenid).Sof
        For i = 1 To iReadcount
            GetEle2(ReadEleData(i), cptr)
            cptr = ReadEleData(i).Lpafter
        Next i
        mx = M_main.Maxshape
        If iReadcount = 0 Then
            GoTo EddRead2
        End If


        EsDMinix = EsMinix

        EsDMiniy = EsMiniy

        E_FirstAdress = Etmemory(Eizumenid).Sof
        EDrawObjGraphic.ResetTransform()
        ' Places the drawing's minimum corner so its extent is centred in the box, in millimetres
        ' divided by mx. Example: box 100 mm wide, yokohaba 60, mx 1, EsMinix 10 gives -10 + (100
        ' - 60) / 2 = 10 mm shift in x.
        EDrawObjGraphic.TranslateTransform( _
            VB6Compatibility.ToPixelsX(-EsMinix / mx + (VB6Compatibility.FromPixelsX(vbox.ClientRectangle.Width, VB6Compatibility.ScaleMode.Millimeters) - yokohaba / mx) / 2, VB6Compatibility.ScaleMode.Millimeters), VB6Compatibility.ToPixelsY(EsMiniy / mx - (VB6Compatibility.FromPixelsY(vbox.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - tatehaba / mx) / 2, VB6Compatibility.ScaleMode.Millimeters))
        ' A double click made during the read sets BdClickFlag; the file is then committed and the
        ' dialog closed without drawing.
        If BdClickFlag = True Then
            DrawOBJ = False
            AfterView()

            Me.Cursor = Windows.Forms.Cursors.Default
            BdClickFlag = False
            Me.Close()
            Exit Sub
        End If
        Dataread2.MreadView(0, mx)

        EDrawObj.Invalidate(False)

        DrawOBJ = False

8888:
        Me.Cursor = Windows.Forms.Cursors.Default

        Exit Sub

EddRead2:
        ' The message is shown only when the read succeeded but gave no elements.
        If ReadOkFlag = True Then
            MsgBox(My.Resources.str1081)
        End If


        'カーソル ひとつに戻す
        DrawOBJ = False

        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub

    Private Sub file1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles File1.DoubleClick
        Dim mx As Single
        Dim i As Integer
        Dim track As TextDataType
        Dim str(0) As TextDataType
        Dim cptr As IntPtr

        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        filepath((File1.Path))

        tatehaba = 0
        yokohaba = 0
        jele3(Eizumenid).First_Read = False

        ' With a read in progress, the double click is deferred: BdClickFlag lets the running
        ' selection handler commit and close once its read ends.
        If DoEventsFlag = True Then
            NextData = True
            CurViewFlag = False
            DoEventsFlag = False
            BdClickFlag = True
            Exit Sub
        End If

        DoEventsFlag = False
        iReadcount = 0
        First_M_set(ViewHandle, &H1000000)
        EDrawObjGraphic.Clear(Color.White)
        SHape_Adrs = Etmemory(Eizumenid).Noa
        EleShokika()
        ReDim Preserve DxfText(Textcountbuff)
        TextCount = Textcountbuff
        DxfB = Nothing
        GC.Collect()
        Call (New HPGLBase).hpglread(Text1.Text)
        ' A file with no elements keeps the dialog open.
        If iReadcount = 0 Then
            Me.Cursor = Windows.Forms.Cursors.Default
            Exit Sub
        End If

        DrawOBJ = True

        ReDim ReadEleData(iReadcount)
        cptr = Etmemory(Eizumenid).Sof
        For i = 1 To iReadcount
            GetEle2(ReadEleData(i), cptr)
            cptr = ReadEleData(i).Lpafter
        Next i
        mx = M_main.Maxshape

        DrawOBJ = False
        AfterView()
        Me.Cursor = Windows.Forms.Cursors.Default
        Me.Close()
    End Sub


    Private Sub fhview_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' Load sets errFlag when the memory lock fails; the first activation then closes the form.
        If errFlag = True Then
            Me.Close()
            errFlag = False
        End If
    End Sub

    Private Sub fhview_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim aaa, i As Short
        Dim werr As String

        On Error GoTo DriveErr

        Me.Text = My.Resources.str0440
        _SSTab1_TabPage1.Text = My.Resources.str0442    'オプション"
        Frame1.Text = My.Resources.str0443  'HPGL読み込み時のキャッチポイント
        DXF_tani.Text = My.Resources.str0444    'ステップサイズ
        Auto_Renamed.Text = My.Resources.str0445    '自動グループ
        _SSTab1_TabPage0.Text = My.Resources.str0440    'HPGL読み込み
        Command1.Text = My.Resources.str0441    '"開く"
        Command2.Text = My.Resources.str0307    '"キャンセル"

        HPGLJIKKOU = True
        Combo1.Items.Add("*.h*")
        Combo1.Items.Add("*.*")
        Combo1.Text = "*.h*"

        Me.ActiveControl = Me.File1
        PreviousTab = SSTab1.SelectedIndex
        ' The active index and drawing target are saved here, before Eizumenid and EDrawObj are
        ' replaced below, so FormClosed can restore them.
        Szumenid = Eizumenid

        ObjectBuf = EDrawObj
        vbox.Image = New System.Drawing.Bitmap(vbox.Width, vbox.Height)
        EDrawObj = vbox
        SetObjectGraphics(EDrawObj)
        CatchPoint.Item(UNewfig(Eizumenid).CatchFlag).Checked = True

        Me.Left = ((Screen.PrimaryScreen.Bounds.Width / 2) - (Me.Width / 2))
        Me.Top = ((Screen.PrimaryScreen.Bounds.Height / 2) - (Me.Height / 2))

        EDxfsize = Nothing

        ' 0x40 requests zero-filled memory; 0x1000000 is 16,777,216 bytes, the same size later
        ' passed to First_M_set.
        ViewHandle = GlobalAlloc(&H40, &H1000000)

        ViewHandle = GlobalLock(ViewHandle)
        ' GlobalLock returns a null pointer when locking fails, which is also the result when the
        ' allocation itself failed.
        If ViewHandle = Nothing Then
            'メモリーロックに失敗したとき
            werr = My.Resources.str1080 '"メモリの作成に失敗しました！"
            MsgBox(werr, MsgBoxStyle.Exclamation)
            errFlag = True
            Exit Sub
        End If
        ' Slot 0 takes the active drawing's settings with its origin zeroed, so the preview keeps
        ' the current unit and auto-group but is not offset.
        jele3(0) = jele3(Eizumenid)
        jele3(0).Kitenx = 0#
        jele3(0).Kiteny = 0#
        jele3(0).High_GDP = jele3(Eizumenid).High_GDP
        jele3(0).AutoGroup2 = jele3(Eizumenid).AutoGroup2

        taniInchi3.Checked = CBool(jele3(Eizumenid).High_GDP)

        If jele3(0).AutoGroup2 = 0 Then
            Auto_Renamed.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            Auto_Renamed.CheckState = System.Windows.Forms.CheckState.Checked
        End If
        ' From here every read and draw goes to slot 0 until Szumenid is restored.
        Eizumenid = 0
        First_M_set(ViewHandle, &H1000000)

        Textcountbuff = CShort(TextCount)
        ' An empty EsHPGLPath starts in the application folder; otherwise the last folder used is
        ' reopened.
        If EsHPGLPath = "" Then
            Drive1.Drive = My.Application.Info.DirectoryPath
            Dir1.Path = My.Application.Info.DirectoryPath
            EsHPGLPath = Dir1.Path
        Else
            Drive1.Drive = EsHPGLPath
            Dir1.Path = EsHPGLPath
        End If
        Exit Sub
DriveErr:
        MsgBox(Err.Description)
        Drive1.Drive = My.Application.Info.DirectoryPath


    End Sub

    Private Sub fhview_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        EDrawObj = ObjectBuf
        SetObjectGraphics(EDrawObj)
        jele3(0).Kitenx = 0
        jele3(0).Kiteny = 0

        Eizumenid = Szumenid
        ' The size is taken from Noa and Som before the block is freed; the fields are then
        ' cleared so a later close does not free it again.
        If Etmemory(0).Som <> Nothing Then
            EDxfsize = Etmemory(0).Noa.Decrement(Etmemory(0).Som)

            GlobalUnlock(Etmemory(0).Som)
            GlobalFree(Etmemory(0).Som)
        End If
        Etmemory(0).Sog = Nothing
        Etmemory(0).Som = Nothing
    End Sub

    Private Sub SSTab1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTab1.SelectedIndexChanged

        ' On leaving tab 1, the preview is re-read only when an option changed and Text1 names a
        ' file, not a bare folder.
        If PreviousTab = 1 Then
            If TaniHenka = True Or Gh = True Then
                If Microsoft.VisualBasic.Right(Text1.Text, 1) <> "\" And Text1.Text <> "" Then
                    File1_SelectedIndexChanged(File1, New System.EventArgs)
                    Gh = False
                    TaniHenka = False
                End If
            End If
        ElseIf PreviousTab = 0 Then
            ' Leaving tab 0 while a read runs disables the option controls so they cannot change
            ' in the middle of a read.
            If DoEventsFlag = True Then
                Frame1.Enabled = False
                DXF_tani.Enabled = False
                Auto_Renamed.Enabled = False
            Else
                Frame1.Enabled = True
                DXF_tani.Enabled = True
                Auto_Renamed.Enabled = True
            End If
        End If
        PreviousTab = SSTab1.SelectedIndex
    End Sub

    Private Sub taniInchi3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles taniInchi3.CheckedChanged

        ' These two handlers act as a radio pair: only the newly checked one writes, 1 here and 0
        ' in taniMM3, to both slots.
        If eventSender.Checked Then
            jele3(Szumenid).High_GDP = 1
            jele3(0).High_GDP = 1
            TaniHenka = True
        End If
    End Sub

    Private Sub taniMM3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles taniMM3.CheckedChanged

        If eventSender.Checked Then
            jele3(Szumenid).High_GDP = 0
            jele3(0).High_GDP = 0
            TaniHenka = True

        End If
    End Sub
End Class

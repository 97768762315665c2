' Implements a DXF file browser and preview dialog. Picking a drive, folder and file builds a full
' path in Text1. ReadDXFFilePreview parses that file through a fresh DXFBase, copies the parsed
' elements into ReadEleData and draws them scaled and centred in vbox. On load the form saves the
' caller's drawing surface and drawing id, points Eizumenid at scratch slot 0 and allocates the
' working block; FormClosed restores both and frees slot 0's memory. DoEventsFlag, NextData and
' BdClickFlag let a click that arrives during a read interrupt it or hand it over, instead of
' starting a second read.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports VB = Microsoft.VisualBasic
Friend Class fview
	Inherits System.Windows.Forms.Form
	
    Dim zu As String
    Private ViewFlag As Boolean
    Private maxx, minix, miniy, maxy As Single
    Private Szumenid As Short
    ''' <summary>
    ''' Drawing surface that was active before the dialog opened; FormClosed puts it back into
    ''' Draw_m.EDrawObj.
    ''' </summary>
    Private ObjectBuf As Object
    ''' <summary>
    ''' Locked pointer to the block allocated in fview_Load; it is handed to First_M_set before
    ''' every read, with the same size used for the allocation.
    ''' </summary>
    Private ViewHandle As IntPtr
    Private ViewHandleLock As Integer
    ''' <summary>
    ''' TextCount as it was at load; each read resizes DxfText back to this length so texts from
    ''' earlier previews are dropped.
    ''' </summary>
    Private Textcountbuff As Short
    ''' <summary>
    ''' Set by fview_Load when the allocation fails; the form is then closed on its first
    ''' activation.
    ''' </summary>
    Private errFlag As Boolean
    ''' <summary>
    ''' Set by the unit radio buttons and cleared at the start of each preview; together with Gh it
    ''' tells SSTab1 to re-read the preview when leaving the options tab.
    ''' </summary>
    Private TaniHenka As Boolean

    ''' <summary>
    ''' Set when the auto-group option changes, and cleared once the preview has been re-read.
    ''' </summary>
    Private Gh As Boolean

    '読み取り前のスケールを保持 サイズ比較用
    Private BuffRitu As Single
    Public DirPath As String
    Public FordaPath As String
    Private CurViewFlag As Boolean

	''' <summary>
	''' Commits the dialog's choices to shared state just before it closes with a file: file name,
	''' catch point, last folder, unit and layer-dialog option.
	''' </summary>
	Private Sub AfterView()
		Dim i As Short
        M_main.EcFname = Text1.Text
		' i stops at the first checked CatchPoint; if none is checked the loop runs out and i ends
		' as 9.
		For i = 0 To 8
            If CatchPoint(i).Checked Then
                Exit For
            End If
		Next 
        ' Switches back from scratch slot 0 to the caller's drawing id, so the settings below land
        ' on the real drawing.
        debug_m.Eizumenid = Szumenid
        M_main.UNewfig(debug_m.Eizumenid).CatchFlag = i


        M_main.INIFileData.Other.DXFPath = Dir1.Path

		' CByte(True) is 255 and CByte(False) is 0, the same values the unit radio handlers write.
		M_main.jele3(debug_m.Eizumenid).Inchi_Read = CByte(taniInchi3.Checked)
        M_main.INIFileData.DXF.LayerDialogOpen = LayerDialogOpen_CheckBox.Checked
        If M_main.INIFileData.DXF.LayerDialogOpen = True Then
            M_main.LayerDialogOpen_DXFView = True
        End If
	End Sub
	
	''' <summary>
	''' Writes the full path of the selected file into Text1; other code reads the file name from
	''' there, not from File1.
	''' </summary>
	Private Sub filepath(ByRef a As String)
		Dim filesource As String
		filesource = File1.Path
		
		' A drive root such as "C:\" already ends in a backslash; it becomes "C:" so the result is
		' "C:\a.dxf", not "C:\\a.dxf". With no file selected, Text1 ends in "\", which SSTab1
		' checks for.
		If VB.Right(filesource, 1) = "\" Then
			filesource = VB.Left(filesource, 1)
			filesource = filesource & ":"
		End If
		Text1.Text = filesource & "\" & File1.FileName
	End Sub

    '図面番号取得
    Public ReadOnly Property zumei() As String
        Get
            zumei = zu
        End Get
    End Property

    ''' <summary>
    ''' Writes the state to both slot 0 (the preview) and the caller's drawing, and saves it as the
    ''' INI default.
    ''' </summary>
    Private Sub Auto_Renamed_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Auto_Renamed.CheckStateChanged
        M_main.jele3(0).AutoGroup = Auto_Renamed.CheckState
        M_main.jele3(Szumenid).AutoGroup = Auto_Renamed.CheckState
        M_main.INIFileData.DXF.AutoGroup = Auto_Renamed.Checked
        Gh = True
    End Sub
	
	''' <summary>
	''' Re-runs the folder refresh so the file list and Text1 pick up the new pattern.
	''' </summary>
	Private Sub Combo1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Combo1.SelectedIndexChanged
		Dir1_Change(Dir1, New System.EventArgs())
	End Sub
	
	''' <summary>
	''' If a read is still running, the click only signals it through NextData and returns; a second
	''' click is needed to accept the file.
	''' </summary>
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles DXFOpen_Button.Click
        If DXF_m.DoEventsFlag Then
            DXF_m.NextData = True
            DXF_m.DoEventsFlag = False
            Exit Sub
        End If
        AfterView()
        DXFviewDialogLoad = False
        Me.Close()

	End Sub

    ''' <summary>
    ''' Cancel button. The interrupt check matches the open button's; DialogResult is reset to None
    ''' so the click does not close the form.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click

        If DXF_m.DoEventsFlag Then
            DXF_m.NextData = True
            DXF_m.DoEventsFlag = False
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If
        ' Clears the chosen name and the preview's element list so nothing from the preview
        ' reaches the caller.
        M_main.EcFname = "" '追加 02/07/24
        Draw_m.Shokika1()
        debug_m.ReadEleData = New debug_m.DataElement(0) {}
        DXFviewDialogLoad = False
        Me.Close()
    End Sub
    ''' <summary>
    ''' Keeps the file list, its pattern, FordaPath and Text1 in step with the folder list.
    ''' </summary>
    Private Sub Dir1_Change(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Dir1.Change
        File1.Path = Dir1.Path
        FordaPath = Dir1.Path
        File1.Pattern = Combo1.Text
        Dim _fview_File1L32 As String = File1.Path
        filepath(_fview_File1L32)
    End Sub

	''' <summary>
	''' Shows the full path of the highlighted folder as a tooltip when it differs from the open
	''' one.
	''' </summary>
	Private Sub Dir1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Dir1.SelectedIndexChanged
		If Dir1.DirList(Dir1.DirListIndex) <> Dir1.Path Then
            ToolTip1.SetToolTip(Dir1, Dir1.DirList(Dir1.DirListIndex))
		End If
    End Sub

	''' <summary>
	''' If the drive cannot be opened the error is shown and Drive1 is pointed back at the
	''' application folder.
	''' </summary>
	Private Sub Drive1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Drive1.SelectedIndexChanged
        On Error GoTo L0
        'UPGRADE_WARNING: ドライブ コントロール Drive1 のプロパティ Drive は Drive として使用できません。
        Dir1.Path = Drive1.Drive
        'UPGRADE_WARNING: ドライブ コントロール Drive1 のプロパティ Drive は Drive として使用できません。
        DirPath = Drive1.Drive

        Dim _fview_File1L32 As String = File1.Path
        filepath(_fview_File1L32)
        Exit Sub

L0:
        MsgBox(Err.Description)
        Drive1.Drive = My.Application.Info.DirectoryPath
    End Sub
    
    Private Sub File1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles File1.SelectedIndexChanged
        ReadDXFFilePreview()
    End Sub

    ''' <summary>
    ''' Reads the file named in Text1 and draws it in vbox. Each pass of the loop resets the read
    ''' state and calls dxfread. A true result with elements goes to L0 to draw; a true result with
    ''' none goes to L1. A false result loops again only when ReClickFlag was raised during the
    ''' read; otherwise it goes to L2 if OldDxfReadCancel is set, or else to L1.
    ''' </summary>
    Private Sub ReadDXFFilePreview()
        'UPGRADE_WARNING: Dim には新しい動作があります クリックして詳細を表示してください
        Dim ReadJG, ReadView As Boolean
        Dim NdCount As IntPtr
        Dim MaxRit As Single
        Dim ReadCount As Integer
        Dim dxftext(0) As M_main.TextDataType
        While (1)

            DXFOpen_Button.Enabled = True

            TaniHenka = False
            Me.Cursor = Cursors.WaitCursor
            CurViewFlag = True
            '処理中に新しくコマンドを起動 2010/06/02
            If DXF_m.DoEventsFlag Then
                DXF_m.NextData = True
                CurViewFlag = False
                Exit Sub
            End If
            ' DoEventsFlag marks the read as interruptible, except when a double-click has already
            ' asked for the file to be taken directly.
            If DXF_m.BdClickFlag = False Then
                DXF_m.DoEventsFlag = True
            Else
                DXF_m.DoEventsFlag = False
            End If
            Dim _fview_File1L32 As String = File1.Path
            filepath(_fview_File1L32)
            M_main.tatehaba = 0
            M_main.yokohaba = 0
            M_main.jele3(debug_m.Eizumenid).First_Read = False
            DXF_m.iReadcount = 0
            ' Resets the working block before each read so a new preview never sees the previous
            ' file's data.
            M_main.First_M_set(ViewHandle, 16777216)

            Draw_m.EDrawObjGraphic.Clear(Color.White)
            M_main.SHape_Adrs = debug_m.Etmemory(debug_m.Eizumenid).Noa
            M_main.EleShokika()
            ReDim Preserve M_main.DxfText(Textcountbuff)
            M_main.TextCount = Textcountbuff

            ' The old parser is dropped and collected before a new one is made, so each read
            ' starts from a fresh DXFBase.
            DXF_m.DxfB = Nothing
            GC.Collect()
            DXF_m.DxfB = New DXFBase
            ReadJG = DXF_m.DxfB.dxfread(Text1.Text)
            ReadView = ReadJG
            CurViewFlag = True
            DXF_m.DoEventsFlag = False
            If ReadJG = True Then
                If DXF_m.iReadcount = 0 Then
                    GoTo L1
                End If
                GoTo L0
            End If

            If DXF_m.ReClickFlag = True Then
                DXF_m.ReClickFlag = False
            Else
                Exit While
            End If
        End While

        If M_main.OldDxfReadCancel = True Then GoTo L2
        GoTo L1

' Successful read: the elements are copied from the linked list into ReadEleData.
L0:
        Draw_m.DrawOBJ = True

        ' Index 0 is left unused; with iReadcount = 3 the array has slots 0 to 3 and the loop
        ' fills 1 to 3.
        debug_m.ReadEleData = New debug_m.DataElement(DXF_m.iReadcount) {}
        NdCount = debug_m.Etmemory(debug_m.Eizumenid).Sof

        ' The walk starts at the block's Sof and follows each element's Lpafter to the next one.
        For ReadCount = 1 To DXF_m.iReadcount
            debug_m.GetEle2(debug_m.ReadEleData(ReadCount), NdCount)
            NdCount = debug_m.ReadEleData(ReadCount).Lpafter
        Next ReadCount

        '///////////////////図形の大きさを求める
        MaxRit = M_main.Maxshape()


        If DXF_m.iReadcount = 0 Then GoTo L1
        Dim LayerDataRet As Boolean
        ' If the layer step fails, ReadView is cleared so L1 exits without the empty-file message.
        LayerDataRet = LayerDataEdit.ReadLayerDataSet()
        If Not LayerDataRet Then
            ReadView = False
            GoTo L1
        End If

        Draw_m.EsDMinix = M_main.EsMinix
        Draw_m.EsDMiniy = M_main.EsMiniy
        Draw_m.E_FirstAdress = debug_m.Etmemory(debug_m.Eizumenid).Sof

        ' Centres the drawing in vbox by working in millimetres: offset = −min/MaxRit + (box −
        ' extent/MaxRit)/2. For example, a 100 mm wide box, yokohaba 400, MaxRit 5 and EsMinix 50
        ' give −10 + (100 − 80)/2 = 0.
        Draw_m.EDrawObjGraphic.ResetTransform()
        Draw_m.EDrawObjGraphic.TranslateTransform(
            VB6Compatibility.ToPixelsX(-M_main.EsMinix / MaxRit + (VB6Compatibility.FromPixelsX(vbox.ClientRectangle.Width, VB6Compatibility.ScaleMode.Millimeters) - M_main.yokohaba / MaxRit) / 2, VB6Compatibility.ScaleMode.Millimeters),
            VB6Compatibility.ToPixelsY(M_main.EsMiniy / MaxRit - (VB6Compatibility.FromPixelsY(vbox.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - M_main.tatehaba / MaxRit) / 2, VB6Compatibility.ScaleMode.Millimeters))
        ' A double-click arrived during this read, so the file is accepted and the dialog closes
        ' instead of showing the preview.
        If DXF_m.BdClickFlag = True Then
            Draw_m.DrawOBJ = False
            AfterView()
            Me.Cursor = Cursors.Default
            DXF_m.BdClickFlag = False
            Me.Close()
            Exit Sub
        End If

        Draw_m.Dataread2.MreadView(0, MaxRit)
        Draw_m.EDrawObj.Invalidate(False)

        Draw_m.DrawOBJ = False
        Me.Cursor = Cursors.Default

        Exit Sub
' The message appears only when the parse succeeded but produced no elements, which is the one
' path reaching here with ReadView still True. The open button is disabled so nothing can be
' taken.
L1:
        If ReadView = True Then MsgBox(My.Resources.str1081)
        DXFOpen_Button.Enabled = False
        Draw_m.DrawOBJ = False
        Me.Cursor = Cursors.Default
' Reached directly on a cancelled read and by fall-through from L1; clears the cancel and
' double-click flags for the next read.
L2:
        DXFOpen_Button.Enabled = False
        Draw_m.DrawOBJ = False
        Me.Cursor = Cursors.Default
        M_main.OldDxfReadCancel = False
        DXF_m.BdClickFlag = False
    End Sub
    '*********************************************************
    '非同期処理中、ダブルクリックされるとエラーをおこすため追加
    '*********************************************************
    Private Sub file1_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles File1.DoubleClick
        'UPGRADE_WARNING: Dim には新しい動作があります クリックして詳細を表示してください
        Dim MaxRit As Single
        ' Takes the file at once: it reads the file, fills ReadEleData, commits with AfterView and
        ' closes. If the file gives no elements the dialog stays open.
        Dim ReadCount As Integer
        Dim NdCount As IntPtr
        Dim dxftext(0) As M_main.TextDataType
        Me.Cursor = Cursors.WaitCursor '処理中のカーソル

        Dim _fview_File1L32 As String = File1.Path
        filepath(_fview_File1L32)

        M_main.tatehaba = 0
        M_main.yokohaba = 0
        M_main.jele3(debug_m.Eizumenid).First_Read = False

        '/////////////////////////////////////
        '処理中に新しくコマンドを起動 2010/06/02
        '/////////////////////////////////////
        If DXF_m.DoEventsFlag Then
            ' A preview read is still running (often started by the selection change of the same
            ' double-click), so BdClickFlag hands the acceptance to that read's check before
            ' drawing.
            DXF_m.NextData = True
            CurViewFlag = False
            DXF_m.DoEventsFlag = False
            DXF_m.BdClickFlag = True
            Exit Sub
        End If

        ' This read is not made interruptible, so it runs to the end before the dialog closes.
        DXF_m.DoEventsFlag = False

        DXF_m.iReadcount = 0
        M_main.First_M_set(ViewHandle, 16777216)

        Draw_m.EDrawObjGraphic.Clear(Color.White)
        M_main.SHape_Adrs = debug_m.Etmemory(debug_m.Eizumenid).Noa
        M_main.EleShokika()
        ReDim Preserve M_main.DxfText(Textcountbuff)
        M_main.TextCount = Textcountbuff

        DXF_m.DxfB = Nothing
        GC.Collect()
        DXF_m.DxfB = New DXFBase
        DXF_m.DxfB.dxfread(Text1.Text)
        If DXF_m.iReadcount = 0 Then
            Me.Cursor = Cursors.Default
            Exit Sub
        End If

        Draw_m.DrawOBJ = True
        debug_m.ReadEleData = New debug_m.DataElement(DXF_m.iReadcount) {}

        NdCount = debug_m.Etmemory(debug_m.Eizumenid).Sof

        For ReadCount = 1 To DXF_m.iReadcount
            debug_m.GetEle2(debug_m.ReadEleData(ReadCount), NdCount)
            NdCount = debug_m.ReadEleData(ReadCount).Lpafter
        Next ReadCount

        '///////////////////図形の大きさを求める
        MaxRit = M_main.Maxshape()

        Draw_m.DrawOBJ = False

        AfterView()

        Me.Cursor = Cursors.Default '処理中のカーソル
        Me.Close()
    End Sub

	
	''' <summary>
	''' fview_Load only sets errFlag; the close itself happens on the first activation.
	''' </summary>
	Private Sub fview_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		If errFlag = True Then
			Me.Close()
			errFlag = False
            
			Exit Sub
		End If
	End Sub
	
	''' <summary>
	''' Sets the resource texts, saves the caller's state, allocates the working block, copies the
	''' drawing settings into slot 0 and opens the last used folder. DXFviewDialogLoad becomes True
	''' only at the end, so option events raised during load do nothing.
	''' </summary>
	Private Sub fview_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error GoTo L0

        'UPGRADE_WARNING: Dim には新しい動作があります クリックして詳細を表示してください
        Dim volume3 As String

        Me.Text = My.Resources.str0450
        _SSTab1_TabPage1.Text = My.Resources.str0442
        Frame1.Text = My.Resources.str0451
        DXF_tani.Text = My.Resources.str0452
        Auto_Renamed.Text = My.Resources.str0445
        _SSTab1_TabPage0.Text = My.Resources.str0450
        DXFOpen_Button.Text = My.Resources.str0441
        Command2.Text = My.Resources.str0307
        '20120413追加
        LayerDialogOpen_CheckBox.Text = My.Resources.str0830
        DXFReadType_Frame.Text = My.Resources.str0831
        DXFReadTypeLayer_Option.Text = My.Resources.str0820
        DXFReadTypeColor_Option.Text = My.Resources.str0807

        DXFOpen_Button.Enabled = False
        M_main.HPGLJIKKOU = False
        Combo1.Items.Add("*.dxf")
        Combo1.Text = "*.dxf"
        Me.ActiveControl = DXFOpen_Button


        ' Starts tab tracking from the tab shown first, so the first tab change is handled
        ' correctly.
        PreviousTab = SSTab1.SelectedIndex

        Szumenid = debug_m.Eizumenid
        ObjectBuf = Draw_m.EDrawObj
        vbox.Image = New Bitmap(vbox.Width, vbox.Height)
        Draw_m.EDrawObj = vbox
        Draw_m.SetObjectGraphics(vbox)
        ' The saved CatchFlag picks which CatchPoint option starts checked; AfterView writes the
        ' choice back.
        CatchPoint(M_main.UNewfig(debug_m.Eizumenid).CatchFlag).Checked = True

        Me.Left = (Screen.PrimaryScreen.Bounds.Width / 2) - (Me.Width / 2)
        Me.Top = (Screen.PrimaryScreen.Bounds.Height / 2) - (Me.Height / 2)

        DXF_m.EDxfsize = IntPtr.Zero
        ' The block is allocated and then locked; a zero pointer means failure, so the form is
        ' marked for closing and the rest of the setup is skipped.
        ViewHandle = debug_m.GlobalAlloc(64, 16777216)
        ViewHandle = debug_m.GlobalLock(ViewHandle)
        If ViewHandle = IntPtr.Zero Then
            volume3 = My.Resources.str1080
            MsgBox(volume3, MsgBoxStyle.Exclamation)
            errFlag = True
            Exit Sub
        End If
        ' Slot 0 gets a copy of the caller's drawing settings with its origin set to zero, and is
        ' used as the preview target.
        M_main.jele3(0) = M_main.jele3(debug_m.Eizumenid)
        M_main.jele3(0).Kitenx = 0
        M_main.jele3(0).Kiteny = 0
        M_main.jele3(0).Inchi_Read = M_main.jele3(debug_m.Eizumenid).Inchi_Read

        If M_main.INIFileData.DXF.AutoGroup = True Then
            Auto_Renamed.Checked = True
            M_main.jele3(0).AutoGroup = 1
            M_main.jele3(debug_m.Eizumenid).AutoGroup = 1
        Else
            Auto_Renamed.Checked = False
            M_main.jele3(0).AutoGroup = 0
            M_main.jele3(debug_m.Eizumenid).AutoGroup = 0
        End If
        taniInchi3.Checked = M_main.jele3(debug_m.Eizumenid).Inchi_Read
        LayerDialogOpen_CheckBox.Checked = M_main.INIFileData.DXF.LayerDialogOpen
        '20120413追加
        If M_main.INIFileData.DXF.DXFReadType = 0 Then
            DXFReadTypeLayer_Option.Checked = True
            DXFReadTypeColor_Option.Checked = False
        ElseIf M_main.INIFileData.DXF.DXFReadType = 1 Then
            DXFReadTypeLayer_Option.Checked = False
            DXFReadTypeColor_Option.Checked = True
        End If


        ' From here on reads go into slot 0; AfterView and FormClosed switch Eizumenid back to
        ' Szumenid.
        debug_m.Eizumenid = 0
        M_main.First_M_set(ViewHandle, 16777216)
        Textcountbuff = M_main.TextCount

        '前回参照したフォルダを開始場所にする 2006/09/20
        If M_main.INIFileData.Other.DXFPath = "" Then
            Drive1.Drive = My.Application.Info.DirectoryPath '参照するデータの保存位置を標準にする 2009/04/14
            Dir1.Path = My.Application.Info.DirectoryPath
            M_main.INIFileData.Other.DXFPath = Dir1.Path
        Else
            If System.IO.Directory.Exists(M_main.INIFileData.Other.DXFPath) = False Then '万が一ディレクトリが無いとき標準にする 2009/04/14
                Drive1.Drive = My.Application.Info.DirectoryPath
                Dir1.Path = My.Application.Info.DirectoryPath
                M_main.INIFileData.Other.DXFPath = Dir1.Path
            Else
                Drive1.Drive = M_main.INIFileData.Other.DXFPath
                Dir1.Path = M_main.INIFileData.Other.DXFPath
            End If

        End If

    
        DXFviewDialogLoad = True

        Exit Sub
L0:
        MsgBox(Err.Description)

    End Sub
	
	''' <summary>
	''' Undoes what fview_Load set up: restores the caller's drawing surface and id and resets slot
	''' 0.
	''' </summary>
	Private Sub fview_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Draw_m.EDrawObj = ObjectBuf
        Draw_m.SetObjectGraphics(Draw_m.EDrawObj)

        M_main.jele3(0).Kitenx = 0
        M_main.jele3(0).Kiteny = 0
        debug_m.Eizumenid = Szumenid
        M_main.jele3(0).Inchi_Read = 0

        ' EDxfsize is taken from Noa and Som before slot 0's block is unlocked and freed. The
        ' addresses are then zeroed so the block is not freed a second time.
        If debug_m.Etmemory(0).Som <> IntPtr.Zero Then
            DXF_m.EDxfsize = IntPtrExtensions.Decrement(debug_m.Etmemory(0).Noa, debug_m.Etmemory(0).Som)
            Call debug_m.GlobalUnlock(debug_m.Etmemory(0).Som)
            Call debug_m.GlobalFree(debug_m.Etmemory(0).Som)
        End If
        debug_m.Etmemory(0).Sog = IntPtr.Zero '領域 図面の祐記先頭アドレス
        debug_m.Etmemory(0).Som = IntPtr.Zero '領域 図面の先頭アドレス
    End Sub

    ''' <summary>
    ''' Stays False until fview_Load finishes, so the read-type handlers ignore changes made while
    ''' loading.
    ''' </summary>
    Private DXFviewDialogLoad As Boolean = False
    'UPGRADE_WARNING: イベント DXFReadTypeLayer_Option.CheckedChanged は、デバイス コンテキスト内への 1 回の展開の間で複数回発生することがあります。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"' をクリックしてください。
    Private Sub DXFReadTypeLayer_Option_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DXFReadTypeLayer_Option.CheckedChanged
        ' The two read-type options are kept exclusive by hand, the choice is saved in the INI
        ' data, and the preview is read again only if a file is selected.
        If DXFviewDialogLoad = False Then Exit Sub

        If DXFReadTypeLayer_Option.Checked = True Then
            DXFReadTypeColor_Option.Checked = False
            M_main.INIFileData.DXF.DXFReadType = 0
            If File1.SelectedIndex = -1 Then
                Exit Sub
            End If
            ReadDXFFilePreview()
        End If

    End Sub

    'UPGRADE_WARNING: イベント DXFReadTypeColor_Option.CheckedChanged は、デバイス コンテキスト内への 1 回の展開の間で複数回発生することがあります。 詳細については、'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"' をクリックしてください。
    Private Sub DXFReadTypeColor_Option_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DXFReadTypeColor_Option.CheckedChanged
        ' Mirror of the layer option handler, storing read type 1.
        If DXFviewDialogLoad = False Then Exit Sub
        If DXFReadTypeColor_Option.Checked = True Then
            DXFReadTypeLayer_Option.Checked = False
            M_main.INIFileData.DXF.DXFReadType = 1
            If File1.SelectedIndex = -1 Then
                Exit Sub
            End If
            ReadDXFFilePreview()
        End If
    End Sub

    Private PreviousTab As Short
    Private Sub SSTab1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTab1.SelectedIndexChanged

        ' When leaving the options tab after a unit or grouping change, the preview is re-read,
        ' but only if Text1 names a file rather than a bare folder.
        If PreviousTab = 1 Then 'オプションからもどったとき
            If TaniHenka = True Or Gh = True Then
                'パスを選択していないとき、リストファイルを更新しない
                If VB.Right(Text1.Text, 1) <> "\" And Text1.Text <> "" Then
                    'ファイル読み込みに来るのか？
                    File1_SelectedIndexChanged(File1, New System.EventArgs())
                    Gh = False
                    TaniHenka = False
                End If
            End If
        ElseIf PreviousTab = 0 Then 'DXF読み込みから行くとき
            ' When leaving the file tab while a read is running, the option controls are disabled
            ' so settings cannot change during the read.
            If DXF_m.DoEventsFlag Then 'SubView処理中なら無効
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

    ''' <summary>
    ''' Inch is stored as 255 in both the caller's drawing and slot 0, so the next preview uses it
    ''' too.
    ''' </summary>
    Private Sub taniInchi3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles taniInchi3.CheckedChanged
        If eventSender.Checked Then
            M_main.jele3(Szumenid).Inchi_Read = 255
            M_main.jele3(0).Inchi_Read = 255
            TaniHenka = True
        End If
    End Sub
	
    ''' <summary>
    ''' Millimetre is stored as 0 in both slots; TaniHenka triggers a re-read when the options tab
    ''' is left.
    ''' </summary>
    Private Sub taniMM3_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles taniMM3.CheckedChanged
        If eventSender.Checked Then
            M_main.jele3(Szumenid).Inchi_Read = 0
            M_main.jele3(0).Inchi_Read = 0
            TaniHenka = True
        End If
    End Sub
	
End Class

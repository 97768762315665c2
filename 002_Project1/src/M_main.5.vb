' Helper routines for the drawing document that the shared index Eizumenid selects. They back up
' CSV condition files, lay out and redraw a document form, manage the per-document element memory
' table Etmemory, build a GDI font, and switch menu items on or off. Most routines read and write
' module-level arrays (UNewfig, jele3, Etmemory) at slot Eizumenid, so callers must set that index
' first. GerBage allocates and locks a new global block into Eladress, GerBageAfter unlocks and
' frees a block and clears Eladress, and Memory_shokika points SHape_Adrs at whatever Eladress
' holds.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Module M_main

#Region "DB バックアップ"
    ''' <summary>
    ''' Copies the series condition CSVs and MyPens.csv into a backup location. With autoSave False
    ''' the folder comes from a save dialog; otherwise it comes from the INI setting. A series-named
    ''' subfolder is created when missing, and any runtime error jumps to ErrorHandler.
    ''' </summary>
    Public Sub DBbackupExe(ByVal autoSave As Boolean)

        On Error GoTo ErrorHandler
        Dim AP As String
        Dim BS As String
        Dim tmplen As Short
        Dim StrResult As System.Windows.Forms.DialogResult
        Dim DBBackupFile As String ' DB

        If autoSave = False Then
            ' Only the folder part of the chosen file name is used later; the file name the user
            ' types is ignored.
            MDIForm1.ComD1Save.InitialDirectory = My.Application.Info.DirectoryPath
            MDIForm1.ComD1Save.Title = My.Resources.str1142
            MDIForm1.ComD1Save.Filter = "Database files (*.csv)|*.csv"
            MDIForm1.ComD1Save.FileName = "MyPens.csv"
            MDIForm1.ComD1Save.OverwritePrompt = True
            StrResult = MDIForm1.ComD1Save.ShowDialog()

            If StrResult = DialogResult.OK Then
                '表用文字列長を求める
                ChDrive(My.Application.Info.DirectoryPath)
                ChDir(My.Application.Info.DirectoryPath)
                AP = MDIForm1.ComD1Save.FileName

                ' Keeps everything up to and including the last separator, e.g.
                ' "C:\a\b\MyPens.csv" gives tmplen 7 and AP "C:\a\b\".
                tmplen = InStrRev(AP, IO.Path.DirectorySeparatorChar)
                AP = Left(AP, tmplen)
            Else
                ' Cancel reuses the error exit so the current directory is restored; no message is
                ' shown because StrResult is Cancel.
                GoTo ErrorHandler
            End If
        Else
            'DB バックアップ用のフォルダー
            AP = INIFileData.Other.DBBackupFolder
        End If

        '1 backupフォルダー
        ' DBが保存されているフォルダー Backup に 機種名でフォルダーが出来る BS に代入されているのはフォルダー名

        DBBackupFile = AP + "\" + CFGFileData.Config.SeriesName
        ' Dir returns an empty string when nothing matches, which is the cue to create the series
        ' folder.
        Dim test = Dir(DBBackupFile, FileAttribute.Directory)
        '機種名でフォルダー検索
        If test = "" Then
            'フォルダーがない場合、作成する
            MkDir(DBBackupFile)
        End If

        '2 Dbをコピー

        BS = PlotModule.EsMyDocFolder + "\" + CFGFileData.Config.SeriesName + "\Conditions.csv"
        Dim AS_CndS As String ' 移動後（コピー後） の　Conditions.csv のPath & File
        AS_CndS = DBBackupFile + "\" + "Conditions.csv"
        ' A missing source file raises an error that sends control to ErrorHandler, so the
        ' remaining copies are skipped.
        FileCopy(BS, AS_CndS) ' コピー処理

        BS = PlotModule.EsMyDocFolder + "\" + CFGFileData.Config.SeriesName + "\MyCondSet.csv"
        AS_CndS = DBBackupFile + "\" + "MyCondSet.csv"
        FileCopy(BS, AS_CndS) ' コピー処理

        BS = PlotModule.EsMyDocFolder + "\" + CFGFileData.Config.SeriesName + "\OutputConditionNameData.csv"
        AS_CndS = DBBackupFile + "\" + "OutputConditionNameData.csv"
        FileCopy(BS, AS_CndS) ' コピー処理

        ' MyPens.csv is read from the document folder root, not the series subfolder, and written
        ' to AP, not DBBackupFile.
        BS = PlotModule.EsMyDocFolder + "\" + "MyPens.csv"
        AS_CndS = AP + "\" + "MyPens.csv"
        FileCopy(BS, AS_CndS) ' コピー処理


        Exit Sub

ErrorHandler:
        ' In autoSave mode StrResult keeps its default None, which differs from Cancel, so errors
        ' there are always reported.
        If StrResult <> System.Windows.Forms.DialogResult.Cancel Then
            MsgBox(Err.Description)
        End If
        ChDrive(My.Application.Info.DirectoryPath)
        ChDir(My.Application.Info.DirectoryPath)
        Exit Sub


    End Sub

#End Region

#Region "フォームを移動"
    ''' <summary>
    ''' Centres the form over MDIForm1, e.g. MDI Left 100 and Width 800 with a form Width 200 gives
    ''' Left 100+400-100 = 400.
    ''' </summary>
    Public Sub FormMove(ByRef CurrentFrm As System.Windows.Forms.Form)

        CurrentFrm.Left = MDIForm1.Left + MDIForm1.Width / 2 - CurrentFrm.Width / 2
        CurrentFrm.Top = MDIForm1.Top + MDIForm1.Height / 2 - CurrentFrm.Height / 2
    End Sub

#End Region

#Region "エレメント構造体を初期化"
    ''' <summary>
    ''' Zeroes the shared scratch element record, including its links to the previous and next
    ''' elements, before it is refilled.
    ''' </summary>
    Public Sub EleShokika()

        With DXF_m.Databuff1
            .uiType = 0
            .uiGroupID = 0
            .X1 = 0
            .Y1 = 0
            .X2 = 0
            .Y2 = 0
            .angle = 0
            .UishapeID = 0
            .Uiflag = 0
            .Lpafter = 0 'lp。。。図形メモリ後ろ 
            .LpBefore = 0 ' lpBefore '1個前の図形メモリ

        End With

    End Sub

#End Region

#Region "新フォームの空き場所検索関数"

    ''' <summary>
    ''' Returns a document slot index, never 0. It reuses the first slot from 1 whose jele3 Delete
    ''' flag is nonzero, clearing the flag and placing a fresh Form1 there. If no slot is free,
    ''' UNewfig, Etmemory and jele3 all grow by one, e.g. upper bound 3 becomes 4 and 4 is returned.
    ''' jele3 must be at least as long as UNewfig.
    ''' </summary>
    Private Function Findfreeindex() As Short

        Dim loopcnt As Short
        Dim kimax As Short

        kimax = UBound(UNewfig)
        '同時に削除した方がよい。
        For loopcnt = 1 To kimax
            If jele3(loopcnt).Delete <> 0 Then
                Findfreeindex = loopcnt
                jele3(loopcnt).Delete = 0
                UNewfig(loopcnt) = New Form1
                Exit Function
            End If

        Next

        ReDim Preserve UNewfig(kimax + 1)
        UNewfig(kimax + 1) = New Form1

        ReDim Preserve Etmemory(kimax + 1)
        ReDim Preserve jele3(kimax + 1)
        Findfreeindex = UBound(UNewfig)

    End Function
#End Region

#Region "メモリテーブル初期設定  *#*"
    ''' <summary>
    ''' Points the current document's start, first and next pointers at Adress and sets Bom from
    ''' Adress.Increment(BottomM). All counters and IDs are reset, and SHape_Adrs is set to the same
    ''' base.
    ''' </summary>
    Public Sub First_M_set(ByVal Adress As IntPtr, ByRef BottomM As Integer) '一次置き場の設定
        '2000/09/09
        '2000/09
        '機能説明              メモリ領域の初期設定

        Etmemory(Eizumenid).Som = Adress
        Etmemory(Eizumenid).Sof = Adress
        Etmemory(Eizumenid).Soc = 0
        Etmemory(Eizumenid).Noa = Adress
        Etmemory(Eizumenid).Bom = Adress.Increment(BottomM)
        Etmemory(Eizumenid).Boe = 0
        Etmemory(Eizumenid).Boc = 0
        Etmemory(Eizumenid).Gid = 0
        Etmemory(Eizumenid).cID = 0
        Etmemory(Eizumenid).Sog = 0
        Etmemory(Eizumenid).Bog = 0
        SHape_Adrs = Adress

    End Sub

#End Region

#Region "フォント設定"
    ''' <summary>
    ''' Creates a font from lpLogFont, so LogFontSet must run first, and selects it into the device
    ''' context AD. The returned handle belongs to the caller.
    ''' </summary>
    Public Function FontSet(ByRef AD As Integer) As Integer

        Dim SSS As Integer
        Dim TTT As Integer

        SSS = CreateFontIndirect(lpLogFont)

        TTT = 0
        FontSet = SSS
        SelectObject(AD, SSS)

    End Function

#End Region

#Region "新ドキュメントのセットアップ"


    ''' <summary>
    ''' Lays out the current document form: rulers 5 mm thick in pixels, scrollbars beside them, and
    ''' the operation panels. The drawing bitmaps are rebuilt only when the client size changed. On
    ''' Error Resume Next silently skips any failing assignment, and the rulers are redrawn at the
    ''' end.
    ''' </summary>
    Public Sub FormSetup()
        Dim LRefr As Boolean
        On Error Resume Next
        If IsNothing(UNewfig(Eizumenid)) Then
            Exit Sub
        End If
        With UNewfig(Eizumenid)
            .rulerH.Top = .ClientRectangle.Height - .HScroll1.Height - VB6Compatibility.ToPixelsY(5, VB6Compatibility.ScaleMode.Millimeters)
            .rulerH.Left = 0
            .rulerH.Width = .ClientRectangle.Width
            .rulerH.Height = VB6Compatibility.ToPixelsY(5, VB6Compatibility.ScaleMode.Millimeters)

            .rulerV.Top = .rulerH.Height
            .rulerV.Left = 0
            .rulerV.Width = VB6Compatibility.ToPixelsX(5, VB6Compatibility.ScaleMode.Millimeters)
            .rulerV.Height = .ClientRectangle.Height - .rulerH.Height

            .HScroll1.Top = .ClientRectangle.Height - .HScroll1.Height
            .HScroll1.Left = .rulerV.Width
            .HScroll1.Width = .ClientRectangle.Width - .rulerV.Width

            .VScroll1.Top = 0
            .VScroll1.Left = .ClientRectangle.Width - .VScroll1.Width
            .VScroll1.Height = .ClientRectangle.Height - .HScroll1.Height - .rulerH.Height

            .OpePanel_90.Top = 150
            .OpePanel_90.Left = 10
            .OpePanel_0.Top = 150
            .OpePanel_0.Left = 10

            ' Origin 1 shows the 90-degree panel and 0 the 0-degree panel; any other value leaves
            ' visibility as it was.
            If CFGFileData.Config.Origin = 1 Then
                .OpePanel_90.Visible = True
                .OpePanel_0.Visible = False
            ElseIf CFGFileData.Config.Origin = 0 Then
                .OpePanel_90.Visible = False
                .OpePanel_0.Visible = True
            End If

            ''・・・・・・・・・・・・・・・　方向 ・・・・・・・・・・・
            .Old_Work_Type = jele3(Eizumenid).WK_Flag
            ' When WK_Flag is False, both scrollbars are reset to value 10 with a maximum of 20.
            If jele3(Eizumenid).WK_Flag = False Then
                .HScroll1.Maximum = 20
                .VScroll1.Maximum = 20
                .HScroll1.Value = 10
                .VScroll1.Value = 10
            End If

            .HScroll1.Visible = True
            .VScroll1.Visible = True
            .RituBox.Width = VB6Compatibility.ToPixelsX(5, VB6Compatibility.ScaleMode.Millimeters)
            .RituBox.Height = VB6Compatibility.ToPixelsY(5, VB6Compatibility.ScaleMode.Millimeters)
            .RituBox.Left = 0
            .RituBox.Top = 0
            ' The size is compared before resizing, so LRefr records whether LineBox actually
            ' changes size.
            LRefr = .LineBox.Width <> .ClientRectangle.Width Or _
                  .LineBox.Height <> .ClientRectangle.Height
            .LineBox.Width = .ClientRectangle.Width - 0
            .LineBox.Height = .ClientRectangle.Height
            .LineBox.Left = 0
            .LineBox.Top = 0
            If LRefr Then
                ' A minimized form or a zero client size would make the Bitmap constructor fail,
                ' so no bitmaps are built then.
                If .WindowState <> System.Windows.Forms.FormWindowState.Minimized And MDIForm1.WindowState <> System.Windows.Forms.FormWindowState.Minimized And _
                .ClientRectangle.Width > 0 And _
                .ClientRectangle.Height > 0 Then

                    ' Old bitmaps are disposed before replacement so their GDI memory is released.
                    If IsNothing(.LineBox.Image) = False Then
                        .LineBox.Image.Dispose()
                    End If
                    .LineBox.Image = New Bitmap(.ClientRectangle.Width, .ClientRectangle.Height)

                    If IsNothing(.BackgroundImage) = False Then
                        .BackgroundImage.Dispose()
                    End If
                    .BackgroundImage = New Bitmap(.ClientRectangle.Width, .ClientRectangle.Height)

                    ' EDrawFlag is cleared only for a slot that is not marked deleted.
                    If jele3(Eizumenid).Delete = 0 Then
                        .EDrawFlag = False
                    End If

                End If
            End If

        End With 'UNewfig(Eizumenid)

        RulerDraw1()

    End Sub

#End Region

#Region "ガーベジコレクション  *#*"
    ''' <summary>
    ''' Compacts the current document's elements into a newly allocated 16 MiB (&amp;H1000000 =
    ''' 16777216 bytes) global block. If locking fails it exits with nothing changed. Afterwards
    ''' layer data is rebuilt and, if the undo buffer belongs to this document, undo and redo are
    ''' turned off.
    ''' </summary>
    Public Sub GerBage()
        '平成7年2月27日
        '機能説明  メモリ領域内の不要要素を削除する

        Dim BuffSize As Integer
        BuffSize = &H1000000 '16777216 'メモリのサイズ
        ElMhandle = GlobalAlloc(ByteValue, BuffSize)
        Eladress = GlobalLock(ElMhandle)
        If Eladress.Equals(IntPtr.Zero) Then Exit Sub

        Garbage(Etmemory(Eizumenid), Eladress)

        ' Bom is recomputed as Som plus BuffSize, so the bound matches the new block size.
        Etmemory(Eizumenid).Bom = Etmemory(Eizumenid).Som.Increment(BuffSize)
        LayerDataEdit.LayerDataSetAfterGarbage(Eizumenid)

        If UndoBuf.FigId = Eizumenid Then
            MDIForm1.undo_edit_menu.Enabled = False
            MDIForm1.Toolbar1.Items("Undo").Enabled = False
            MDIForm1.redo_edit_menu.Enabled = False
            MDIForm1.Toolbar1.Items("Redo").Enabled = False
            UndoBuf.UnRedo = False
            RedoBuf.UnRedo = False
        End If

    End Sub
#End Region

#Region "GerBageAfter"
    ''' <summary>
    ''' Unlocks and frees the block given by Fadress, then clears the shared handle and address. If
    ''' Eladress is already zero, only a message is shown.
    ''' </summary>
    Public Sub GerBageAfter(ByVal Fadress As IntPtr)
        '平成12年9月5日
        '2000/09
        '機能説明  グローバルメモリを開放する

        If Eladress.Equals(IntPtr.Zero) = False Then
            GlobalUnlock(Fadress)
            GlobalFree(Fadress)
            ElMhandle = 0
            Eladress = 0
        Else
            MsgBox(My.Resources.str1143)
        End If


    End Sub

#End Region

#Region "配置コピー"
    ''' <summary>
    ''' Needs a nonzero Soc in the current document. The layout dialog is shown and disposed, and on
    ''' OK the document is redrawn from its first element address. The seek range ESeekminix and
    ''' ESeekmaxx is reset on both exits.
    ''' </summary>
    Public Sub HaichiCopy()
        Dim Ans As System.Windows.Forms.DialogResult

        If Etmemory(Eizumenid).Soc.Equals(IntPtr.Zero) Then
            MsgBox(My.Resources.str1144)
            Exit Sub
        End If

        Edit_m.GlobalIni()
        '配置図の描画　。。　DXF_InPut　から　引用
        '配置図のフォーム表示
        Ans = HaichiSettei.ShowDialog()
        HaichiSettei.Dispose()
        If Ans = System.Windows.Forms.DialogResult.Cancel Then
            ' Cancel clears any pending error and the seek range before leaving, so no drawing
            ' happens.
            Err.Clear()
            ESeekminix = 0
            ESeekmaxx = 0
            Exit Sub
        End If

        EDrawObj.FormSaveCheck = True        '2001/04/11

        E_FirstAdress = Etmemory(Eizumenid).Sof
        Edit_m.DrawDataSet()

        ESeekminix = 0
        ESeekmaxx = 0

    End Sub
#End Region

#Region "フォント設定"
    ''' <summary>
    ''' Fills lpLogFont for FontSet. Width is ByRef and some height/width pairs are changed in
    ''' place, e.g. 8/4 becomes 8/5 and 5/3 becomes 5/2, so the caller sees the adjusted width.
    ''' Weight is fixed at 400 and the face at "System".
    ''' </summary>
    Public Sub LogFontSet(ByRef Height As Short, ByRef Width As Short, ByRef Escp As Short, ByRef Orient As Short)
        'フォントの設定

        If Height = 8 Then
            If Width = 4 Then
                Width = 5
            End If
        End If
        If Height = 6 Then
            If Width = 3 Then
                Width = 4
            End If
        End If
        If Height = 10 Then
            If Width = 5 Then
                Width = 6
            End If
        End If
        If Height = 11 Then
            If Width = 5 Then
                Width = 6
            End If
        End If
        If Height = 5 Then
            If Width = 3 Then
                Width = 2
            End If
        End If
        If Height = 3 Then
            If Width = 2 Then
                Width = 1
            End If
        End If

        With lpLogFont
            .lfHeight = Height
            .lfWidth = Width
            .lfEscapement = Escp
            ' Orientation is fixed at 900 tenths of a degree, i.e. 90 degrees, whatever Escp
            ' holds.
            .lfOrientation = 900
            .lfWeight = 400
            .lfItalic = 0
            .lfUnderline = 0
            .lfStrikeOut = 0
            .lfCharSet = 1
            .lfOutPrecision = 8
            .lfClipPrecision = 0
            .lfQuality = 2
            .lfPitchAndFamily = 0 'デフォルトポート
            .lfFaceName = "System"
        End With
    End Sub


#End Region

#Region "メモリ初期化 Modify 1997 02 03"
    ''' <summary>
    ''' Zeroes every pointer and counter of the current document, including the layer fields Sol,
    ''' Bol and LayerCnt, but not Sog and Bog.
    ''' </summary>
    Public Sub Memory_shokika()
        Etmemory(Eizumenid).Som = 0
        Etmemory(Eizumenid).Sof = 0
        Etmemory(Eizumenid).Soc = 0
        Etmemory(Eizumenid).Noa = 0
        Etmemory(Eizumenid).Bom = 0
        Etmemory(Eizumenid).Boe = 0
        Etmemory(Eizumenid).Boc = 0
        Etmemory(Eizumenid).Sol = 0
        Etmemory(Eizumenid).Bol = 0
        Etmemory(Eizumenid).Gid = 0
        Etmemory(Eizumenid).cID = 0
        Etmemory(Eizumenid).LayerCnt = 0
        ' SHape_Adrs is set to the current Eladress, which GerBageAfter may already have cleared
        ' to zero.
        SHape_Adrs = Eladress

    End Sub
#End Region

#Region "メニューディム"
    ''' <summary>
    ''' Disables the same eight items that MenueSet enables; the two lists must be kept in step.
    ''' </summary>
    Public Sub MenueDim()
        MDIForm1.Toolbar1.Items("Cplot").Enabled = False
        MDIForm1.outpurotta_out_menu.Enabled = False
        MDIForm1.init_order_menu.Enabled = False
        MDIForm1.Toolbar1.Items("Chaichi").Enabled = False
        MDIForm1.hairetu_copy_edit_menu.Enabled = False
        MDIForm1.selectall_edit_menu.Enabled = False
        MDIForm1.LayerGroup_edit_menu.Enabled = False 'レイヤグループはこのメニューの上にある 2003/01/13 追加
        MDIForm1.DoubleLine_edit_menu.Enabled = False ' 2003/02/19 ADD

    End Sub
#End Region

#Region "メニューセット"
    ''' <summary>
    ''' Enables the same eight items that MenueDim disables.
    ''' </summary>
    Public Sub MenueSet()


        MDIForm1.Toolbar1.Items("Cplot").Enabled = True
        MDIForm1.outpurotta_out_menu.Enabled = True
        MDIForm1.init_order_menu.Enabled = True
        MDIForm1.Toolbar1.Items("Chaichi").Enabled = True
        MDIForm1.hairetu_copy_edit_menu.Enabled = True
        MDIForm1.selectall_edit_menu.Enabled = True
        MDIForm1.LayerGroup_edit_menu.Enabled = True 'レイヤグループはこのメニューの上にある 2003/01/13 追加
        MDIForm1.DoubleLine_edit_menu.Enabled = True ' 2003/02/19 ADD

    End Sub

#End Region

#Region "新規ドキュメントで、図形データーを読み込む"

    ''' <summary>
    ''' Re-initializes element memory and loads the current elements. The zoom ratio comes from
    ''' jele3, and the selection tolerance is twice that ratio, e.g. 1.5 gives 3. The indicator box
    ''' then shows "G" when grid control is on and "F" otherwise, and the correction buttons are
    ''' set.
    ''' </summary>
    Public Sub NewRead()
        Dim TmpWidth As Integer
        Dim TmpHeight As Integer
        Dim StbufImage As Graphics
        NewEdit() '描画要素メモリ領域の初期化

        '図形データーのロード   
        MDT2Load() ' ｶﾚﾝﾄの要素を一次メモリにロード　ch 2000/10

        'ディスプレイの倍率

        SsRitu = jele3(Eizumenid).NowRitu '2002/01/28 追加
        SelectGosa = 2 * SsRitu

        TmpWidth = EDrawObj.RituBox.Width
        TmpHeight = EDrawObj.RituBox.Height

        If IsNothing(EDrawObj.RituBox.Image) = False Then
            EDrawObj.RituBox.Image.Dispose()
        End If

        ' A new bitmap the size of the box replaces the disposed one, so the letter is drawn on a
        ' cleared surface.
        EDrawObj.RituBox.Image = New Bitmap(TmpWidth, TmpHeight)

        StbufImage = System.Drawing.Graphics.FromImage(EDrawObj.RituBox.Image)
        Dim TextBrush As New SolidBrush(EDrawObj.RituBox.ForeColor)

        If jele3(Eizumenid).Grid_Ctl = True Then

            StbufImage.Clear(EDrawObj.RituBox.BackColor)
            StbufImage.DrawString("G", EDrawObj.RituBox.Font, TextBrush, 0, 0)
        Else
            StbufImage.Clear(EDrawObj.RituBox.BackColor)
            StbufImage.DrawString("F", EDrawObj.RituBox.Font, TextBrush, 0, 0)
        End If

        ' The Graphics and the brush are disposed once drawing ends; the bitmap stays with
        ' RituBox.
        StbufImage.Dispose()
        TextBrush.Dispose()
        '補正フラグボタン設定  ボタンのセットです
        BottanSet()
    End Sub




#End Region


End Module

' Handles mouse and keyboard editing on the drawing canvas EDrawObj: picking items by click or box
' into the selection lists SeekCatchdata and SeekCatchGroup, grouping, ungrouping, deleting,
' pasting loaded records, typing multi-line comment text and finding duplicate lines. Drawing data
' lives in linked records reached through IntPtr values, read with GetGroup2, GetMim2 and GetEle2
' and walked through Lpstart and Lpafter. Edit_point1 dispatches a press by EDrawObj.H_flag, and
' Edit_point2 completes a box on release. Changing operations mostly take an UndoSet(2) snapshot
' first, fall back with UndoOnly(2) on failure, then empty the selection and call Catch_Shokika.
' Duplicate lines need DoubleLineSerch, then DoubleLineDelete, then DoubleLineStr_Reset.
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
''' <summary>
''' Most of the state its methods share is not a member of the class: the selection lists and their
''' counts, the scratch records E_Groupdata and E_Mindata, and the read position E_FirstAdress. Any
''' call that reads a record into E_Groupdata or E_Mindata therefore replaces what an earlier step
''' left there. Callers must not expect those values to survive a nested drawing or search call.
''' </summary>
Friend Class EditData
    ''' <summary>
    ''' First corner of a selection box, in canvas millimetres with Y measured upward (canvas height
    ''' minus the mouse Y). Edit_point1 sets it in H_flag 0. Edit_point2 only completes a box when
    ''' both D1x and D1y are non-zero, so a press whose X or Y works out to exactly 0 is treated as
    ''' no first point.
    ''' </summary>
    Public D1x As Single '選択範囲指定時の一点目
    Public D1y As Single
    ''' <summary>
    ''' Second corner, set on release by Edit_point2. All four corner values are reset to 0 after
    ''' every release, whether or not a box search ran.
    ''' </summary>
    Public D2x As Single '選択範囲指定時の二点目
    Public D2y As Single

    ''' <summary>
    ''' Start point of the comment text being typed, in canvas millimetres with Y downward.
    ''' Edit_point1 sets it on a press in H_flag 10. Each committed line moves it one line pitch
    ''' along the text direction, and it returns to 0 after the comment is stored or abandoned.
    ''' </summary>
    Public OldX As Single
    Public OldY As Single

    ''' <summary>
    ''' Each holds the locked address returned by SeekData_Memory for a buffer of IntPtr copies of
    ''' the selection. SetInOut passes both to InOutData, and FreeSeekMemory releases them and sets
    ''' them to zero.
    ''' </summary>
    Public M_Hdc As IntPtr 'メモリーハンドル
    Public G_Hdc As IntPtr

    ''' <summary>
    ''' When the DataSetKiten dialog in H_flag 10 leaves either value non-zero, ParamSet starts a
    ''' comment there through Edit_point1 and zeroes both. This class only reads and clears them.
    ''' </summary>
    Public TextPx As Single
    Public TextPy As Single

    ''' <summary>
    ''' Backing fields of the Seek_* properties. Edit_point2 fills them so that Left &lt;= Right and
    ''' Bottom &lt;= Top, and Seek_Shape depends on that order.
    ''' </summary>
    Private rSeek_Left As Single
    Private rSeek_Bottom As Single
    Private rSeek_Right As Single
    Private iEditType As Short
    Private rSeek_Top As Single

    ''' <summary>
    ''' Press position stored by Edit_point1 in H_flag 10. KomentNew turns it into TextCurX and
    ''' TextCurY, and moves the canvas current position there. komentout declares a local of the
    ''' same name, so these fields are not touched there.
    ''' </summary>
    Private Kx As Single
    Private Ky As Single

    ''' <summary>
    ''' Group count Gid taken just before a paste. Active_Draw adds it to every non-zero group id
    ''' read from the file, so pasted groups get new ids above it. SetInOut treats any group whose
    ''' id is above OldAd as created by the paste.
    ''' </summary>
    Private OldAd As Integer
    ''' <summary>
    ''' Destracta copies these three flags onto the Cut, Copy and Past toolbar buttons.
    ''' </summary>
    Private ToolCut As Boolean
    Private ToolCopy As Boolean
    Private ToolPast As Boolean

    ''' <summary>
    ''' Hides and parks the text-entry overlay, then puts the canvas font back. CurFont must be
    ''' selected again before KomentFont is passed to DeleteObject, because a GDI font that is still
    ''' selected into a device context is not released.
    ''' </summary>
    Private Sub AfterKoment()
        EDrawObj.TextLineArea.Visible = False
        EDrawObj.TextLineArea.Top = 0
        EDrawObj.TextLineArea.Left = 0
        EDrawObj.Text1.Width = 1
        EDrawObj.Text1.Top = 0
        EDrawObj.Text1.Left = 0
        SelectObject(EDrawObj.Handle.ToInt32, EDrawObj.CurFont)
        Dim ret As Integer = DeleteObject(KomentFont)
    End Sub

    ''' <summary>
    ''' No setup is done; the fields start from their default values.
    ''' </summary>
    Public Sub Constracta()
    End Sub

    Public Sub Destracta()
        MDIForm1.Toolbar1.Items.Item("Cut").Enabled = ToolCut
        MDIForm1.Toolbar1.Items.Item("Copy").Enabled = ToolCopy
        MDIForm1.Toolbar1.Items.Item("Past").Enabled = ToolPast
    End Sub

    ''' <summary>
    ''' Estimates the record count of the groups in SeekCatchGroup(1..SeekCountGroup). It adds each
    ''' group's uiCount (its min records) and then walks that group's min chain, adding each min's
    ''' uiCount (its elements). Example: one group with two mins of 3 and 4 elements gives 2 + 3 + 4
    ''' = 9. The walk moves E_Groupdata.Lpstart forward, so E_Groupdata no longer shows the group's
    ''' first min afterwards.
    ''' </summary>
    Private Function GroupIni() As Integer
        Dim i As Integer
        Dim CatchCount As Integer
        Dim MinCount As Integer


        CatchCount = 0
        For i = 1 To SeekCountGroup
            GetGroup2(E_Groupdata, SeekCatchGroup(i))
            CatchCount = CatchCount + E_Groupdata.uiCount
            For MinCount = 1 To E_Groupdata.uiCount
                GetMim2(E_Mindata, E_Groupdata.Lpstart)
                E_Groupdata.Lpstart = (E_Mindata.Lpafter)
                CatchCount = CatchCount + E_Mindata.uiCount
            Next
        Next
        GroupIni = CatchCount
    End Function

    ''' <summary>
    ''' Erases the comment preview and resets the text-entry state. It redraws
    ''' TextData(0..Gyoukount) in white at OldX/OldY with the same rotation and width scaling that
    ''' komentout used for the coloured preview. The Color argument is not read; the erase colour is
    ''' fixed to white.
    ''' </summary>
    Private Sub KomentNew(ByRef Color As Integer)
        Dim i As Short
        Dim Font1 As Font
        Dim Oldcolor As Color
        Oldcolor = EDrawObj.ForeColor
        EDrawObj.ForeColor = ColorTranslator.FromOle(&HFFFFFF)
        SelectObject(EDrawObj.Handle.ToInt32, KomentFont)
        EDrawObj.CurrentX = OldX
        EDrawObj.CurrentY = OldY
        Font1 = LogFontToFont(lpLogFont)
        ' The origin is moved up by lfHeight / 3.937 mm. The transform then rotates by minus
        ' lfEscapement / 10 degrees, because escapement is given in tenths of a degree; for
        ' example, 900 gives a -90° rotation.
        EDrawObjGraphic.TranslateTransform(VB6.ToPixelsX(EDrawObj.CurrentX, VB6.ScaleMode.Millimeters), VB6.ToPixelsY(EDrawObj.CurrentY - (lpLogFont.lfHeight / 3.937), VB6.ScaleMode.Millimeters))
        EDrawObjGraphic.RotateTransform((-lpLogFont.lfEscapement) / 10)
        ' Before the first comment no font is set (height 0) and there is no preview to erase; a
        ' NaN scale would be refused by libgdiplus.
        If lpLogFont.lfHeight <> 0 Then EDrawObjGraphic.ScaleTransform(CType((lpLogFont.lfWidth * 2 / lpLogFont.lfHeight), Single), 1)

        ' Converts the press into drawing units: subtract the Kiten origin, then multiply by
        ' SsRitu, with Y flipped against the canvas height. Example: Kx = 50, Kitenx = 10 and
        ' SsRitu = 2 give TextCurX = 80.
        TextCurX = (Kx - jele3(Eizumenid).Kitenx) * SsRitu
        TextCurY = ((VB6.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6.ScaleMode.Millimeters) - Ky) - jele3(Eizumenid).Kiteny) * SsRitu
        Dim Brush1 As New SolidBrush(EDrawObj.ForeColor)
        ' The loop runs from 0 to Gyoukount inclusive, which covers every committed line plus the
        ' line still being typed. Line i is drawn lfHeight × 0.3527777 × i mm below the first.
        For i = 0 To EDrawObj.Gyoukount
            EDrawObjGraphic.DrawString(TextData(i), Font1, Brush1, 0, VB6.ToPixelsY((lpLogFont.lfHeight * 0.3527777F) * i, VB6.ScaleMode.Millimeters))
        Next
        Brush1.Dispose()
        Font1.Dispose()
        ' The transform is reset before anything else draws on EDrawObjGraphic; otherwise later
        ' drawing would inherit the rotation and scaling.
        EDrawObjGraphic.ResetTransform()
        EDrawObj.ForeColor = Oldcolor
        EDrawObj.CurrentX = Kx
        EDrawObj.CurrentY = Ky
        ' AfterKoment also hides and parks TextLineArea, so the repeats just below only restate
        ' that state.
        AfterKoment()
        EDrawObj.Text1.Text = ""
        MDIForm1.Timer1.Enabled = False
        EDrawObj.TextLineArea.Visible = False
        EDrawObj.TextLineArea.Top = 0
        EDrawObj.TextLineArea.Left = 0
        EDrawObj.Gyoukount = 0

        ' One empty slot is left so that TextData(Gyoukount) with Gyoukount = 0 is valid for the
        ' next keystroke.
        ReDim TextData(0)
    End Sub

    ''' <summary>
    ''' After a paste, processes each group the paste created, one at a time. Starting at Bog and
    ''' following LpBefore, every group with an id above OldAd becomes the only selected group. Its
    ''' space is estimated as (GroupIni + 1) × 64 bytes, and if there is room it is handed to
    ''' InOutData through the global selection buffers. When space runs out, garbage collection
    ''' runs, a message is shown, the selection is cleared and the method stops.
    ''' </summary>
    Private Sub SetInOut()
        Dim i As Short
        Dim CatchCount As Short
        Dim GroupInadrs As IntPtr
        Dim Nextad As IntPtr
        ' CatchCount is the number of new groups. Example: OldAd = 5 and Gid = 8 give 3, so the
        ' walk ends after the third new group has been handled.
        If OldAd = 0 Then
            CatchCount = Etmemory(Eizumenid).Gid
        Else
            CatchCount = Etmemory(Eizumenid).Gid - OldAd
        End If
        GroupInadrs = Etmemory(Eizumenid).Bog
        If CatchCount <> 0 Then
            Do While True
                GetGroup2(E_Groupdata, GroupInadrs)
                If E_Groupdata.uiGroupID > OldAd Then
                    '元から所属しているグループは記憶しない
                    'The original group is not remembered
                    Nextad = GroupInadrs
                    ReDim SeekCatchGroup(1)
                    SeekCatchGroup(1) = Nextad
                    SeekCountGroup = 1
                    Dim CatchMemorySize As Integer = GroupIni()
                    CatchMemorySize += 1
                    ' Noa is the next free address and Bom the end bound. The test is true when
                    ' Noa plus the estimate would pass Bom.
                    If Etmemory(Eizumenid).Noa.Increment(CatchMemorySize * 64).CompareTo(Etmemory(Eizumenid).Bom) > 0 Then
                        ' Som is kept before GerBage and given to GerBageAfter afterwards. Once
                        ' GerBage has run, the check is repeated: str1150 is shown if there is
                        ' still not enough space, str1151 otherwise. In both cases no further
                        ' groups are processed.
                        Nextad = Etmemory(Eizumenid).Som
                        GerBage()
                        If Etmemory(Eizumenid).Noa.Increment(CatchMemorySize * 64).CompareTo(Etmemory(Eizumenid).Bom) > 0 Then
                            MsgBox(My.Resources.str1150)
                        Else
                            MsgBox(My.Resources.str1151)
                        End If
                        ReDim SeekCatchdata(0)
                        ReDim SeekCatchGroup(0)
                        SeekCount = 0
                        SeekCountGroup = 0
                        Catch_Shokika()
                        GerBageAfter(Nextad)
                        Exit Sub
                    End If
                    ' The previous group's buffers are released first, because SeekData_Memory
                    ' overwrites M_Hdc and G_Hdc.
                    FreeSeekMemory()
                    If Not SeekData_Memory() Then Exit Sub
                    InOutData(Etmemory(Eizumenid), M_Hdc, G_Hdc, SeekCount, SeekCountGroup)
                    i = i + 1
                End If
                GroupInadrs = E_Groupdata.LpBefore
                ' The loop can only end through this test. i grows only for groups above OldAd, so
                ' the backward walk must meet CatchCount such groups.
                If i = CatchCount Then Exit Do
            Loop
        End If
        ' Leaves the group selection empty for the caller.
        ReDim SeekCatchGroup(0)
        SeekCountGroup = 0
    End Sub

    ''' <summary>
    ''' Merges every selected loose min and every min of every selected group into one new group. It
    ''' returns False and changes nothing when the selection is empty or a memory or group-count
    ''' check fails. After the moves it fixes the new group's bounds and order, deletes the emptied
    ''' source groups and draws the result. Any failure or runtime error goes to ErrorLine, which
    ''' restores the undo snapshot.
    ''' </summary>
    Public Function Ch_Group() As Boolean
        Dim Count As Integer
        Dim csta As Boolean = False
        Dim GroupPtr As IntPtr
        Dim MinPtr As IntPtr
        Dim MinCount As Integer
        Dim GroupCount As Integer
        Dim NewMinPtr As IntPtr
        Dim groupId As Short
        Dim nowGroupData As M_GroupData
        Dim nowMinData As M_MinData
        Dim newGroupPtr As IntPtr
        Dim overVol As Boolean
        Dim overFlag As Boolean
        Dim memSize As Integer

        On Error GoTo ErrorLine
        Count = 0
        If SeekCount = 0 And SeekCountGroup = 0 Then
            Return csta
        End If
        ' No undo snapshot is taken when EditProgramFlag is set, yet ErrorLine still calls
        ' UndoOnly(2).
        If EditProgramFlag = False Then
            UndoLayerFlag = False
            UndoSet(2)
        End If

        Count = 1
        ' Count is 1 here, so the request is the size of one M_GroupData record.
        memSize = Count * Marshal.SizeOf(GetType(M_GroupData))
        ' The check returns False when it cannot run, which shows the general failure message. A
        ' True result with overFlag set means the limit would be passed, and overVol chooses which
        ' message to show.
        If CheckDataMemorySizeOver(memSize, overVol, overFlag) Then
            If overFlag Then
                If overVol = True Then
                    MsgBox(My.Resources.str1333)
                Else
                    MsgBox(My.Resources.str1080)
                End If
                Return csta
            End If
        Else
            MsgBox(My.Resources.str1333)
            Return csta
        End If
        ' Same three-way result as the memory check, asking room for one more group.
        If CheckGroupCountOver(1, overVol, overFlag) Then
            If overFlag Then
                If overVol = True Then
                    MsgBox(My.Resources.str1333)
                Else
                    MsgBox(My.Resources.str1080)
                End If
                Return csta
            End If
        Else
            MsgBox(My.Resources.str1333)
            Return csta
        End If

        ' The new id is one above the current group count; for example, Gid = 7 gives group 8.
        groupId = Etmemory(Eizumenid).Gid + 1
        Dim nowGroup As New M_GroupData
        nowGroup.uiCount = 0
        nowGroup.OfsetX = 0
        nowGroup.OfsetY = 0
        nowGroup.LinkCopyCount = 0
        nowGroup.LinkCopySourceGroupID = 0
        If Not SetNewGroupData(groupId, newGroupPtr, nowGroup) Then
            GoTo ErrorLine
        End If

        '検索した文字データを移行して編成
        '------------------------------------------------------
        For Count = 1 To SeekCount
            ' Index 0 of SeekCatchdata is never used, so the selection runs from 1 to SeekCount.
            ' Zero entries are skipped.
            MinPtr = SeekCatchdata(Count)
            If MinPtr.Equals(IntPtr.Zero) Then
                Continue For
            End If
            If moveMimDataToGroup(MinPtr, groupId) = False Then
                GoTo ErrorLine
            End If
        Next
        '------------------------------------------------------

        For GroupCount = 1 To SeekCountGroup
            GroupPtr = SeekCatchGroup(GroupCount)
            If GroupPtr.Equals(IntPtr.Zero) Then
                Continue For
            End If
            ' Each selected group's mins are moved one by one from its chain into the new group.
            GetGroup2(nowGroupData, GroupPtr)
            MinPtr = nowGroupData.Lpstart
            For MinCount = 1 To nowGroupData.uiCount
                ' A zero pointer is not advanced, so once one is met, the rest of this group's
                ' count is skipped as well.
                If MinPtr.Equals(IntPtr.Zero) Then
                    Continue For
                End If
                GetMim2(nowMinData, MinPtr)
                ' The next link is read before the move, so the walk keeps following the old chain
                ' whatever the move does to the record's links.
                NewMinPtr = nowMinData.Lpafter
                If moveMimDataToGroup(MinPtr, groupId) = False Then
                    GoTo ErrorLine
                End If
                MinPtr = NewMinPtr
            Next
        Next

        ' Bounds and order are fixed only after every move, so they cover all the mins gathered.
        reSetGroupBoundingBox(newGroupPtr)
        SortGroupDataMim(newGroupPtr)

        ' The source groups are deleted only after the move loop, because their chains had to be
        ' fully walked first.
        For GroupCount = 1 To SeekCountGroup
            GroupPtr = SeekCatchGroup(GroupCount)
            If GroupPtr.Equals(IntPtr.Zero) Then
                Continue For
            End If
            DeleteGroupData(GroupPtr, Eizumenid)
        Next

        DrawTargetGroup(newGroupPtr, Eizumenid)

        ReDim SeekCatchdata(0)
        ReDim SeekCatchGroup(0)
        SeekCount = 0
        SeekCountGroup = 0
        Catch_Shokika()
        Return True
' Reached by any GoTo ErrorLine and by any runtime error, through On Error GoTo.
' dataMaxCountOverErr chooses between the count-limit message and the general one.
ErrorLine:
        If dataMaxCountOverErr = True Then
            MsgBox(My.Resources.str1080)
        Else
            MsgBox(My.Resources.str1333)
        End If
        UndoOnly(2)
        ReDim SeekCatchdata(0)
        ReDim SeekCatchGroup(0)
        SeekCount = 0
        SeekCountGroup = 0
        Catch_Shokika()
        Return csta
    End Function

    'グループデータを解除する
    '--------------------------------------------------------------------------------------
    Public Function Ch_GroupDel() As Boolean
        ' Ch_GroupDel dissolves every selected group: each of its mins is moved into group 0 (the
        ' loose items), then the emptied group is deleted. Selected loose mins are left as they
        ' are. With no group selected, it only clears the selection and returns False. Any failure
        ' restores the undo snapshot through ErrorLine.
        Dim Count As Integer
        Dim csta As Boolean = False
        Dim overVol As Boolean
        Dim overFlag As Boolean

        On Error GoTo ErrorLine
        If EditProgramFlag = False Then
            UndoLayerFlag = False
            UndoSet(2)
        End If

        '描画物をリフレッシュ
        If UBound(SeekCatchdata) <> 0 Or UBound(SeekCatchGroup) <> 0 Then
            ' The selection is redrawn first, to take its highlight off the canvas before the
            ' records change.
            SeekDataDraw(Eizumenid)
        End If

        If SeekCountGroup < 1 Then
            'ガイド表示を取り消し
            ReDim SeekCatchdata(0)
            ReDim SeekCatchGroup(0)
            SeekCount = 0
            SeekCountGroup = 0
            Catch_Shokika()
            Return csta
        End If
        Dim NowGroupPtr As IntPtr
        Dim NowMinPtr As IntPtr
        Dim afterMinPtr As IntPtr

        ' When group 0 does not exist yet, it has to be created. So the memory check, sized from
        ' TempBoad.Noa and TempBoad.Som, and the group-count check both run first.
        If CheckTargetGroupExists(0) = False Then
            If CheckDataMemorySizeOver(CInt(TempBoad.Noa.Decrement(TempBoad.Som)), overVol, overFlag) Then
                If overFlag Then
                    If overVol = True Then
                        MsgBox(My.Resources.str1333)
                    Else
                        MsgBox(My.Resources.str1080)
                    End If
                    Return csta
                End If
            Else
                MsgBox(My.Resources.str1333)
                Return csta
            End If
            If CheckGroupCountOver(1, overVol, overFlag) Then
                If overFlag Then
                    If overVol = True Then
                        MsgBox(My.Resources.str1333)
                    Else
                        MsgBox(My.Resources.str1080)
                    End If
                    Return csta
                End If
            Else
                MsgBox(My.Resources.str1333)
                Return csta
            End If
        End If
        ' This call must succeed before any min is moved. It also fills NowGroupPtr, which the
        ' loop below replaces with each selected group.
        If GetTargetGroupLasetMimPtr(0, NowMinPtr, NowGroupPtr, True) = False Then
            GoTo ErrorLine
        End If
        Dim nowgroupinfo As M_GroupData
        GetGroup2(nowgroupinfo, NowGroupPtr)
        For Count = 1 To SeekCountGroup
            NowGroupPtr = SeekCatchGroup(Count)
            If NowGroupPtr.Equals(IntPtr.Zero) Then
                Continue For
            End If
            GetGroup2(nowgroupinfo, NowGroupPtr)
            NowMinPtr = nowgroupinfo.Lpstart
            Dim MimCount As Integer
            For MimCount = 1 To nowgroupinfo.uiCount
                ' A zero pointer ends this group's walk early, but the group is still deleted
                ' below.
                If NowMinPtr.Equals(IntPtr.Zero) Then
                    Exit For
                End If
                Dim nowminInfo As M_MinData
                GetMim2(nowminInfo, NowMinPtr)
                ' Only the first min of each group has its LpBefore cleared and written back, so
                ' that record enters the move with no back link.
                If MimCount = 1 Then
                    nowminInfo.LpBefore = IntPtr.Zero
                    SetMimWrapper(NowMinPtr, nowminInfo)
                End If
                afterMinPtr = nowminInfo.Lpafter
                If moveMimDataToGroup(NowMinPtr, 0) = False Then
                    GoTo ErrorLine
                End If
                NowMinPtr = afterMinPtr
            Next
            ' A failed delete sends everything to ErrorLine, which undoes all the moves done so
            ' far.
            Dim ret As Boolean = DeleteGroupData(NowGroupPtr, Eizumenid)
            If ret = False Then
                GoTo ErrorLine
            End If
        Next
        ReDim SeekCatchdata(0)
        ReDim SeekCatchGroup(0)
        SeekCount = 0
        SeekCountGroup = 0
        Catch_Shokika()
        Return True
ErrorLine:
        If dataMaxCountOverErr = True Then
            MsgBox(My.Resources.str1080)
        Else
            MsgBox(My.Resources.str1333)
        End If
        UndoOnly(2)
        ReDim SeekCatchdata(0)
        ReDim SeekCatchGroup(0)
        SeekCount = 0
        SeekCountGroup = 0
        Catch_Shokika()
        Return csta
    End Function

    'プロトオーダーの初期化
    '------------------------------------------------------------------------------------
    Public Sub PlotOrder_Init()

        ' Unlike Ch_Group, the snapshot here is taken whatever EditProgramFlag is. The highlight
        ' is removed before OrderInit works on the current drawing's memory.
        UndoLayerFlag = False
        UndoSet(2)
        '描画物をリフレッシュ
        If UBound(SeekCatchdata) <> 0 Or UBound(SeekCatchGroup) <> 0 Then
            SeekDataDraw(Eizumenid)
        End If
        OrderInit(Etmemory(Eizumenid))
    End Sub

    ''' <summary>
    ''' Re-sorts the mins of each selected group through GroupSort, giving it a temporary global
    ''' buffer of uiCount × size of M_MinData bytes. The undo snapshot is taken before the
    ''' confirmation, so it also exists when the user answers No.
    ''' </summary>
    Public Sub Ch_Sort_Group()
        Dim autoID As Short
        Dim i As Integer
        Dim CatchSize As Integer
        Dim Sadress As IntPtr
        Dim wAdr As IntPtr
        UndoLayerFlag = False
        UndoSet(2)
        i = MsgBox(My.Resources.str1153, MsgBoxStyle.YesNo)
        If i <> MsgBoxResult.Yes Then Exit Sub
        For autoID = 1 To SeekCountGroup
            GetGroup2(E_Groupdata, SeekCatchGroup(autoID))
            CatchSize = E_Groupdata.uiCount
            ' Flag &H40 asks GlobalAlloc for zero-filled memory. The buffer is locked for
            ' GroupSort, then unlocked and freed in each pass, so nothing is kept between groups.
            Sadress = GlobalAlloc(&H40, Marshal.SizeOf(GetType(M_MinData)) * CatchSize)
            wAdr = GlobalLock(Sadress)
            GroupSort(SeekCatchGroup(autoID), wAdr)
            GlobalUnlock(Sadress)
            GlobalFree(Sadress)
        Next
    End Sub

    ''' <summary>
    ''' Places the records loaded into ReadEleData(1..iReadcount) at the pressed point. If the
    ''' drawing memory cannot hold EDxfsize more bytes even after GerBage, it shows a message,
    ''' clears the canvas and places nothing. Otherwise it appends the records with automatic
    ''' grouping switched off, moves them by DataChange, sorts and draws them, and then lets
    ''' SetInOut process the groups they formed.
    ''' </summary>
    Private Sub Active_Draw(ByRef DownX As Single, ByRef DownY As Single)

        Dim i As Integer

        Dim EReadCountbuff As Integer
        Dim DAddress As IntPtr
        Dim X1 As Single
        Dim Y1 As Single
        Dim TextChange As Boolean
        Dim GSupport As Boolean
        ' iReadcount is saved and written back after the append loop. EReadCountbuff is then
        ' reused as the counter of the drawing pass.
        EReadCountbuff = iReadcount

        ' Gid is recorded before any record is appended, so pasted group ids can be shifted above
        ' it.
        OldAd = Etmemory(Eizumenid).Gid
        If Etmemory(Eizumenid).Noa.Increment(EDxfsize).CompareTo(Etmemory(Eizumenid).Bom) > 0 Then
            DAddress = Etmemory(Eizumenid).Som
            GerBage()
            GerBageAfter(DAddress)

            ' Both branches clear the canvas and reset with Shokika1. They differ only in the
            ' message: str1080 when space is still short after GerBage, str1154 otherwise.
            If Etmemory(Eizumenid).Noa.Increment(EDxfsize).CompareTo(Etmemory(Eizumenid).Bom) > 0 Then
                MsgBox(My.Resources.str1080)
                EDrawObjGraphic.Clear(Color.White)
                Shokika1()
            Else
                MsgBox(My.Resources.str1154)
                EDrawObjGraphic.Clear(Color.White)
                Shokika1()
            End If
        Else
            UndoSet(2)
            EDrawObj.Refresh()
            '----------------------------------------------------------------------
            If HPGLJIKKOU Then
                ' The automatic-grouping flag for the current input kind (AutoGroup2 when
                ' HPGLJIKKOU, else AutoGroup) is switched off during the append and restored
                ' afterwards. This keeps the file's own group ids.
                GSupport = jele3(Eizumenid).AutoGroup2
                jele3(Eizumenid).AutoGroup2 = False
            Else
                GSupport = jele3(Eizumenid).AutoGroup
                jele3(Eizumenid).AutoGroup = False
            End If

            For i = 1 To EReadCountbuff
                Databuff1 = ReadEleData(i)
                ' Records marked with layer -1 are skipped entirely.
                If Databuff1.uiLayerID = -1 Then
                    Continue For
                End If
                If Databuff1.uiType = DataType.dxfText Then
                    TextChange = True
                End If
                ' Links from the file are cleared, because the record is relinked when it is
                ' appended to memory.
                Databuff1.Lpafter = IntPtr.Zero
                Databuff1.LpBefore = IntPtr.Zero
                ' Example: OldAd = 5 turns file group 2 into group 7. Group 0 stays 0, so
                ' ungrouped records stay loose.
                If Databuff1.uiGroupID <> 0 Then Databuff1.uiGroupID = Databuff1.uiGroupID + OldAd
                Mmove.ak()
            Next
            If HPGLJIKKOU Then
                jele3(Eizumenid).AutoGroup2 = GSupport
            Else
                jele3(Eizumenid).AutoGroup = GSupport
            End If

            iReadcount = EReadCountbuff
            X1 = DownX + EDrawObj.ECatchHoseiX
            ' Converts the press to drawing Y (canvas height in mm minus DownY) and applies the
            ' capture correction. X gets its correction added, Y subtracted.
            Y1 = VB6.FromPixelsY(UNewfig(Eizumenid).ClientRectangle.Height, VB6.ScaleMode.Millimeters) - DownY - EDrawObj.ECatchHoseiY

            EDrawObj.H_flag = 0
            E_FirstAdress = SHape_Adrs
            DataChange(X1, Y1)
            '-------------------------------------------------------------
            If TextChange = False Then
                For EReadCountbuff = 1 To iReadcount
                    Dataread2.Mread1(Eizumenid, SsRitu)
                Next EReadCountbuff
            End If

            SortData(Etmemory(Eizumenid), SHape_Adrs, iReadcount)

            If TextChange Then
                '最後にテキストを描画
                DrawDataSet()
            End If

            ' SetInOut has to run after SortData, since it walks the group chain from Bog.
            SetInOut()
            EsMaxx = 0
            EsMinix = 0
            E_FirstAdress = Etmemory(Eizumenid).Noa
            Shokika1()
            reSetAllBoundingBox()
        End If
    End Sub

    ''' <summary>
    ''' Selects every visible item. Each real group (id not 0) is tested through the layer of its
    ''' first min. Each min of group 0 is tested on its own. Items on the tombo layer, when
    ''' Tomboflag is set, or on a hidden layer are left out. The chain from Sog is read for at most
    ''' Gid + 1 groups.
    ''' </summary>
    Public Sub AllSet()
        Dim Groupcount As Short
        Dim Mincount As Short
        Dim Ci As IntPtr
        Dim Ai As IntPtr

        SeekCount = 0
        ReDim SeekCatchdata(0)
        SeekCountGroup = 0
        ReDim SeekCatchGroup(0)
        Ai = Etmemory(Eizumenid).Sog
        ' The loop bound is Gid + 1 records; a zero link ends it early.
        For Groupcount = 0 To Etmemory(Eizumenid).Gid
            If Ai.Equals(IntPtr.Zero) Then
                Exit For
            End If
            GetGroup2(E_Groupdata, Ai)
            If E_Groupdata.uiGroupID <> 0 Then
                GetMim2(E_Mindata, E_Groupdata.Lpstart)
                If jele3(Eizumenid).TomboInfoStruct.Tomboflag Then
                    If getTomboLayerIDFromZumenID(Eizumenid) = E_Mindata.uiLayerID Then
                        Ai = E_Groupdata.Lpafter
                        Continue For
                    End If
                End If
                If Not checkLayerShow(E_Mindata.uiLayerID, layerTableData(Eizumenid)) Then
                    Ai = E_Groupdata.Lpafter
                    Continue For
                End If
                ' Empty groups are not selected. Appending sets the count to UBound + 1 before
                ' growing the array, so slot 0 stays unused and the count always equals UBound;
                ' after two appends, UBound is 2.
                If E_Groupdata.uiCount >= 1 Then
                    SeekCountGroup = UBound(SeekCatchGroup) + 1
                    ReDim Preserve SeekCatchGroup(SeekCountGroup)
                    SeekCatchGroup(SeekCountGroup) = Ai
                End If
            Else
                ' Group 0 holds the loose mins, which are selected one by one into SeekCatchdata.
                Ci = E_Groupdata.Lpstart
                For Mincount = 1 To E_Groupdata.uiCount
                    If Ci.Equals(IntPtr.Zero) Then
                        Exit For
                    End If
                    GetMim2(E_Mindata, Ci)
                    If jele3(Eizumenid).TomboInfoStruct.Tomboflag Then
                        If getTomboLayerIDFromZumenID(Eizumenid) = E_Mindata.uiLayerID Then
                            Ci = E_Mindata.Lpafter
                            Continue For
                        End If
                    End If
                    If Not checkLayerShow(E_Mindata.uiLayerID, layerTableData(Eizumenid)) Then
                        Ci = E_Mindata.Lpafter
                        Continue For
                    End If
                    SeekCount = UBound(SeekCatchdata) + 1
                    ReDim Preserve SeekCatchdata(SeekCount)
                    SeekCatchdata(SeekCount) = Ci
                    Ci = E_Mindata.Lpafter
                Next
            End If
            Ai = E_Groupdata.Lpafter
        Next
        Do While Not Ai.Equals(System.IntPtr.Zero)
        Loop
        MDIForm1.toolStripStatusLabel2.Text = My.Resources.str1130
        DrawDataSet()
        E_Edit()
    End Sub

    ''' <summary>
    ''' Redraws the min in E_Mindata as highlighted. A first pass in white erases it, starting from
    ''' the E_FirstAdress the caller set. A second pass draws it dotted in the foreground colour.
    ''' Callers point E_FirstAdress at E_Mindata.Lpstart before calling.
    ''' </summary>
    Private Sub CatchReDraw()
        Dim j As Short

        EDrawObj.drawPen.Color = Color.White
        For j = 1 To E_Mindata.uiCount
            Dataread2.Mread1(Eizumenid, SsRitu)
        Next
        EDrawObj.drawPen.Color = EDrawObj.ForeColor
        EDrawObj.drawPen.DashStyle = Drawing2D.DashStyle.Dot

        ' Resets the read position so that the dotted pass starts from the same first element as
        ' the white one.
        E_FirstAdress = E_Mindata.Lpstart
        For j = 1 To E_Mindata.uiCount
            Dataread2.Mread1(Eizumenid, SsRitu)
        Next j
        ' The pen is set back to solid, so later drawing is not dotted.
        EDrawObj.drawPen.DashStyle = Drawing2D.DashStyle.Solid
    End Sub

    ''' <summary>
    ''' Stores the offset of the pressed point from the drawing's Kiten origin in jele3(0), with Y
    ''' flipped. Drag_Draw later subtracts this offset from the cursor. Example: Hx = 30 and Kitenx
    ''' = 10 give WK_HL = 20. The %str marker in the status text is replaced by M.
    ''' </summary>
    Public Sub CopyBaseKiten(ByRef Hx As Single, ByRef Hy As Single, ByVal M As String)
        Dim num As Short
        num = 1
        jele3(0).WK_HL = Hx - jele3(Eizumenid).Kitenx
        jele3(0).WK_VR = (VB6.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6.ScaleMode.Millimeters) - Hy) - jele3(Eizumenid).Kiteny

        Dim Str As String = My.Resources.str1120
        Str = Str.Replace("%str", M)
        MDIForm1.toolStripStatusLabel2.Text = Str
        EditMode = "K"

    End Sub

    ''' <summary>
    ''' Key handler of the comment entry box Text1. Any key other than Enter erases the preview,
    ''' stores Text1 as the current line and redraws it in the comment colour. The first Enter ends
    ''' a line. A second Enter in a row, on an empty line, writes all lines as text elements into
    ''' group 0 on the comment layer. Failures jump to ErrorLine, which resets the entry UI.
    ''' </summary>
    Public Sub komentout(ByRef KeyCode As Short)
        Static Enterdata As Boolean
        Dim TextUnder() As Byte
        Dim StrChange As String
        Dim Kx As Single
        Dim i As Short
        Dim memSize As Integer
        Dim Kentry As Single

        Dim TextPtr As IntPtr
        Dim MimPtr As IntPtr
        Dim GroupPtr As IntPtr

        Dim nowMimData As M_MinData
        Dim textDataInfo As DataElement
        Dim nowgroup As M_GroupData

        Dim overVol As Boolean
        Dim csta2 As Boolean

        On Error GoTo ErrorLine
        ' This local Kx hides the field of the same name and sets the line pitch. Example:
        ' ETextHeight = 10 and SsRitu = 1 give 39.37, so lines are 39.37 × 0.3527777 ≈ 13.89 mm
        ' apart.
        Kx = (ETextHeight / SsRitu) * 3.937
        Kentry = (ETextWidth / SsRitu) * 3.937
        Dim FUndo As Boolean = True

        Dim keepTomboFlag As Boolean = False

        If KeyCode = System.Windows.Forms.Keys.Enter Then
            ' Text1 equals the stored line plus a newline only when Enter was just pressed. The
            ' previous keystroke copied Text1 into TextData(Gyoukount). On the first Enter, "abc"
            ' & NewLine matches and Enterdata is still False, so the line is stored. On the next
            ' Enter, Text1 holds only the newline, the new empty slot matches, and Enterdata is
            ' True, so the comment is committed.
            If TextData(EDrawObj.Gyoukount) & Environment.NewLine = EDrawObj.Text1.Text Then
                If Enterdata Then
                    UndoSet(2)
                    '文字新規取り込み
                    UndoLayerFlag = CreateCommentLayer(Eizumenid)
                    ' When a comment layer was created, the layer list is copied so that undo can
                    ' restore it.
                    If UndoLayerFlag Then
                        CopyLayerListData(layerTableData(Eizumenid), UndoLayerTableData)
                    End If

                    For i = 0 To EDrawObj.Gyoukount - 1
                        If Len(TextData(i)) <> 0 Then
                            ReDim Preserve DxfText(TextCount)
                            DxfText(TextCount).McamText = TextData(i)
                            DxfText(TextCount).Height = ETextHeight
                            DxfText(TextCount).Width = ETextWidth
                            DxfText(TextCount).angle = lpLogFont.lfEscapement / 10
                            ' FUndo is True only until the first non-empty line. So the checks and
                            ' the min record are made once, and the other lines are added to the
                            ' same MimPtr.
                            If FUndo Then
                                'テキスト行数とそれを格納するメモリ
                                memSize = (Marshal.SizeOf(GetType(M_MinData))) + (EDrawObj.Gyoukount * Marshal.SizeOf(GetType(DataElement)))
                                If CheckTargetGroupExists(0) = False Then
                                    'グループデータ用にメモリを追加
                                    memSize += Marshal.SizeOf(GetType(M_GroupData))
                                    If CheckGroupCountOver(1, overVol, csta2) Then
                                        If csta2 Then
                                            If keepTomboFlag Then
                                                deleteLayerFromLayerID(0, Eizumenid)
                                            End If
                                            GoTo ErrorLine
                                        End If
                                    Else
                                        If keepTomboFlag Then
                                            deleteLayerFromLayerID(0, Eizumenid)
                                        End If
                                        GoTo ErrorLine
                                    End If
                                End If

                                If CheckDataMemorySizeOver(memSize, overVol, csta2) Then
                                    If csta2 Then
                                        If keepTomboFlag Then
                                            deleteLayerFromLayerID(0, Eizumenid)
                                        End If
                                        GoTo ErrorLine
                                    End If
                                Else
                                    If keepTomboFlag Then
                                        deleteLayerFromLayerID(0, Eizumenid)
                                    End If
                                    GoTo ErrorLine
                                End If


                                If CheckTargetGroupExists(0) = False Then
                                    nowgroup.Initialize()
                                    nowgroup.Bounds.rectLeft = 0
                                    nowgroup.Bounds.rectRight = 0
                                    nowgroup.Bounds.Bottom = 0
                                    nowgroup.Bounds.Top = 0
                                    nowgroup.uiGroupID = 0
                                    nowgroup.uiCount = 0
                                    nowgroup.OfsetX = 0
                                    nowgroup.OfsetY = 0
                                    nowgroup.Lpstart = IntPtr.Zero
                                    nowgroup.LpBefore = IntPtr.Zero
                                    nowgroup.Lpafter = IntPtr.Zero
                                    nowgroup.LinkCopyCount = 0
                                    nowgroup.LinkCopySourceGroupID = 0
                                    If SetNewGroupData(0, GroupPtr, nowgroup) = False Then
                                        GoTo ErrorLine
                                    End If
                                End If

                                nowMimData.Initialize()
                                nowMimData.Bounds.rectLeft = 0
                                nowMimData.Bounds.rectRight = 0
                                nowMimData.Bounds.Bottom = 0
                                nowMimData.Bounds.Top = 0
                                nowMimData.OrderChanged = 0
                                nowMimData.uiGroupID = 0
                                ' The min is placed on the layer named CAMLINK2_comment.
                                nowMimData.uiLayerID = GetLayerIDfromName("CAMLINK2_comment")
                                nowMimData.Lpstart = IntPtr.Zero
                                nowMimData.LpBefore = IntPtr.Zero
                                nowMimData.Lpafter = IntPtr.Zero
                                nowMimData.lpLayerPrev = IntPtr.Zero
                                nowMimData.lpLayerNext = IntPtr.Zero
                                If SetNewMimData(MimPtr, nowMimData) = False Then
                                    GoTo ErrorLine
                                End If
                                FUndo = False
                            End If

                            textDataInfo.Initialize()
                            ' Each line becomes a type-7 element. X1/Y1 is its start point in
                            ' drawing units, X2/Y2 is width and height, and the angle is in
                            ' degrees.
                            textDataInfo.uiType = 7
                            textDataInfo.X1 = (OldX - jele3(Eizumenid).Kitenx) * SsRitu
                            textDataInfo.Y1 = ((VB6.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6.ScaleMode.Millimeters) - OldY) - jele3(Eizumenid).Kiteny) * SsRitu
                            textDataInfo.X2 = ETextWidth
                            textDataInfo.Y2 = ETextHeight
                            textDataInfo.angle = lpLogFont.lfEscapement / 10
                            textDataInfo.Uiflag = 0
                            textDataInfo.UiVCut = 0


                            ' The line is encoded with the code-page-0 encoding and decoded again.
                            ' Its byte length in that encoding becomes TextValue. TextIndex ties
                            ' the element to the DxfText entry appended for the same line.
                            TextUnder = System.Text.Encoding.GetEncoding(0).GetBytes(TextData(i))
                            StrChange = System.Text.Encoding.GetEncoding(0).GetString(TextUnder)
                            textDataInfo.TextValue = CShort(System.Text.Encoding.GetEncoding(0).GetByteCount(StrChange))
                            textDataInfo.TextIndex = CShort(TextCount)
                            TextCount = TextCount + 1

                            If SetNewElementData(MimPtr, TextPtr, textDataInfo) = False Then
                                GoTo ErrorLine
                            End If

                            ' The start point moves one line pitch at angle (90° − escapement) in
                            ' screen coordinates. With escapement 0, cos gives 0 and sin gives 1,
                            ' so only OldY grows, by about 13.89 mm in the earlier example, and
                            ' the next line lands below.
                            OldX = OldX + ((Kx * 0.3527777F) * Math.Cos(((3.14159265358979 / 2) - lpLogFont.lfEscapement / 10 / 180 * 3.14159265358979)))
                            OldY = OldY + ((Kx * 0.3527777F) * Math.Sin(((3.14159265358979 / 2) - lpLogFont.lfEscapement / 10 / 180 * 3.14159265358979)))

                        End If
                    Next i

                    ' The group 0 pointer is looked up again so that its bounds are recomputed
                    ' with the new min.
                    If GetTargetGroupLasetMimPtr(0, MimPtr, GroupPtr, False) = False Then
                        GoTo ErrorLine
                    End If
                    reSetGroupBoundingBox(GroupPtr)
                    EDrawObj.H_flag = 0
                    Enterdata = False
                    EDrawObj.Text1.Text = ""
                    AfterKoment()
                    EDrawObj.Text1.Enabled = False
                    MDIForm1.Timer1.Enabled = False
                    EDrawObj.Gyoukount = 0
                    OldX = 0
                    OldY = 0

                    MDIForm1.toolStripStatusLabel2.Text = ""

                    ReDim TextData(0)

                    ' Focus goes to rulerV and the menus are refreshed, which ends text mode for
                    ' the keyboard.
                    EDrawObj.ActiveControl.Enabled = True
                    EDrawObj.ActiveControl = EDrawObj.rulerV
                    MenueSet()
                Else
                    ' The array grows to Gyoukount + 1, so the next line has its slot before
                    ' Gyoukount is advanced.
                    ReDim Preserve TextData(EDrawObj.Gyoukount + 1)
                    ' Drops the line break (CrLf on Windows) that the Enter key left in Text1.
                    TextData(EDrawObj.Gyoukount) = Left(EDrawObj.Text1.Text, Len(EDrawObj.Text1.Text) - Len(Environment.NewLine))
                    EDrawObj.Gyoukount = EDrawObj.Gyoukount + 1
                    EDrawObj.Text1.Text = ""
                    Enterdata = True
                    ' Moves the entry overlay to the start of the new line, Gyoukount pitches
                    ' along the text direction. Its height is subtracted from Top so the overlay
                    ' sits above that point.
                    EDrawObj.TextLineArea.Top = VB6.ToPixelsY(((EDrawObj.Gyoukount * (Kx * 0.3527777F)) * Math.Sin(((3.14159265358979 / 2) - lpLogFont.lfEscapement / 10 / 180 * 3.14159265358979))) + OldY, VB6.ScaleMode.Millimeters) - EDrawObj.TextLineArea.Height
                    EDrawObj.TextLineArea.Left = VB6.ToPixelsX(((EDrawObj.Gyoukount * (Kx * 0.3527777F)) * Math.Cos(((3.14159265358979 / 2) - lpLogFont.lfEscapement / 10 / 180 * 3.14159265358979))) + OldX, VB6.ScaleMode.Millimeters)
                End If
                Exit Sub
            End If
        End If
        ' Any keystroke other than a matching Enter breaks a double-Enter sequence.
        Enterdata = False

        ' フォントハンドルの作成
        Dim Font1 As Font = LogFontToFont(lpLogFont)

        ' Here the origin is shifted up by ETextHeight / SsRitu mm. The rotation and width scaling
        ' match KomentNew.
        EDrawObjGraphic.TranslateTransform(VB6.ToPixelsX(EDrawObj.CurrentX, VB6.ScaleMode.Millimeters), VB6.ToPixelsY(EDrawObj.CurrentY - (ETextHeight / SsRitu), VB6.ScaleMode.Millimeters))
        EDrawObjGraphic.RotateTransform((-lpLogFont.lfEscapement) / 10)
        EDrawObjGraphic.ScaleTransform(CType((lpLogFont.lfWidth * 2 / lpLogFont.lfHeight), Single), 1)
        EDrawObj.ForeColor = ColorTranslator.FromOle(&HFFFFFF)
        Dim Brush1 As New SolidBrush(EDrawObj.ForeColor)

        For i = 0 To EDrawObj.Gyoukount
            EDrawObjGraphic.DrawString(TextData(i), Font1, Brush1, 0, VB6.ToPixelsY(Kx * 0.3527777F * i, VB6.ScaleMode.Millimeters))
        Next


        ' The line is stored between the two passes. The white pass erases the old text, and the
        ' coloured pass draws the new text.
        TextData(EDrawObj.Gyoukount) = EDrawObj.Text1.Text


        ' The preview colour comes from CommentLayerColor in the INI settings.
        EDrawObj.ForeColor = ColorTranslator.FromOle(INIFileData.Other.CommentLayerColor)
        Brush1.Color = EDrawObj.ForeColor
        For i = 0 To EDrawObj.Gyoukount
            EDrawObjGraphic.DrawString(TextData(i), Font1, Brush1, 0, VB6.ToPixelsY(Kx * 0.3527777F * i, VB6.ScaleMode.Millimeters))
        Next

        Brush1.Dispose()
        Font1.Dispose()
        EDrawObjGraphic.ResetTransform()
        Exit Sub
ErrorLine:
        ' csta2 is the over-limit flag from the last check. When it is set and overVol is not, the
        ' count-limit message is shown; otherwise dataMaxCountOverErr chooses the message.
        If csta2 = True And overVol = False Then
            MsgBox(My.Resources.str1080)
        Else
            If dataMaxCountOverErr Then
                MsgBox(My.Resources.str1080)
            Else
                MsgBox(My.Resources.str1333)
            End If
        End If

        EDrawObj.H_flag = 0
        Enterdata = False
        EDrawObj.Text1.Text = ""
        AfterKoment()
        EDrawObj.Text1.Enabled = False
        MDIForm1.Timer1.Enabled = False
        EDrawObj.Gyoukount = 0
        OldX = 0
        OldY = 0

        MDIForm1.toolStripStatusLabel2.Text = ""

        ReDim TextData(0)

        EDrawObj.ActiveControl.Enabled = True
        EDrawObj.ActiveControl = EDrawObj.rulerV
        ' The snapshot is restored only when no limit was reported. When a limit stopped the
        ' commit, the drawing is only redrawn.
        If csta2 = False Then
            UndoOnly(2)
        Else
            DrawDataSet()
        End If
    End Sub

    ''' <summary>
    ''' Opens the parameter dialog for the current mode. H_flag 1 opens DataSet. H_flag 2, 4 and 10
    ''' open DataSetKiten with its kitenset control disabled. Any other mode opens DataSetKiten when
    ''' EditMode is empty and DataSet otherwise. Each dialog is disposed once it closes.
    ''' </summary>
    Public Sub ParamSet()
        If EDrawObj.H_flag = 1 Then
            DataSet.ShowDialog()
            DataSet.Dispose()
        ElseIf EDrawObj.H_flag = 4 Or EDrawObj.H_flag = 2 Or EDrawObj.H_flag = 10 Then
            DataSetKiten.Controls.Item("kitenset").Enabled = False
            DataSetKiten.ShowDialog()
            DataSetKiten.Dispose()
            If EDrawObj.H_flag = 10 Then
                ' A point left in TextPx/TextPy starts a comment exactly as a canvas press would.
                ' Zeroing them afterwards keeps the next dialog from starting it again.
                If TextPx <> 0 Or TextPy <> 0 Then
                    Edit_point1(TextPx, TextPy, 0)
                    TextPx = 0
                    TextPy = 0
                End If
            End If
        Else
            If EditMode = "" Then
                DataSetKiten.ShowDialog()
                DataSetKiten.Dispose()
            Else
                DataSet.ShowDialog()
                DataSet.Dispose()
            End If
        End If

    End Sub

    'EditLoadオブジェクト描画
    '----------------------------------------------------
    Public Sub DrawTargetMin(ByVal Ci As IntPtr, ByRef zumenid As Short)
        ' Draws one min: it reads the min into E_Mindata, points E_FirstAdress at its first
        ' element and draws uiCount elements. E_FirstAdress is then left at the min's Lpafter,
        ' which SeekDataDraw uses to step to the next min of a group.
        Dim e1 As Integer

        GetMim2(E_Mindata, Ci)

        E_FirstAdress = E_Mindata.Lpstart
        For e1 = 1 To E_Mindata.uiCount
            Dataread2.Mread1(zumenid, SsRitu)
        Next e1
        E_FirstAdress = E_Mindata.Lpafter
    End Sub
    '----------------------------------------------------

    'EditLoadオブジェクト描画
    '----------------------------------------------------
    Public Sub DrawTargetGroup(ByVal targetGroupPtr As IntPtr, ByRef zumenid As Short)
        ' Draws every min of a group by following Lpafter. Each min is read into nowMimInfo,
        ' because DrawTargetMin replaces E_Mindata. The walk stops early at a zero link.
        Dim mimbeforePrt As IntPtr
        Dim nowMimInfo As M_MinData
        Dim groupCount As Integer

        GetGroup2(E_Groupdata, targetGroupPtr)
        mimbeforePrt = E_Groupdata.Lpstart
        For groupCount = 1 To E_Groupdata.uiCount
            If mimbeforePrt.Equals(System.IntPtr.Zero) Then
                Exit Sub
            End If
            GetMim2(nowMimInfo, mimbeforePrt)
            DrawTargetMin(mimbeforePrt, zumenid)
            mimbeforePrt = nowMimInfo.Lpafter
        Next
    End Sub

    '----------------------------------------------------

    '選択用枠描画
    '---------------------------------------------------------------------------------------------
    Public Sub SeekBox_draw(ByRef movex As Single, ByRef movey As Single)
        ' Builds a rectangle from the press corner and the cursor: the top-left corner takes the
        ' smaller coordinates and the size takes the absolute differences. Example: press (30, 20)
        ' and cursor (10, 50) give origin (10, 20) and size 20 × 30 mm.
        Dim dx, dy, dx2, dy2 As Single

        dx = Math.Min(Mouse_DownX, movex)
        dy = Math.Min(Mouse_DownY, movey)
        dx2 = Math.Abs(movex - Mouse_DownX)
        dy2 = Math.Abs(movey - Mouse_DownY)

        Dim myPen As New Pen(ColorTranslator.FromOle(QBColor(3))) ' drawing Pen Object

        myPen.DashStyle = Drawing2D.DashStyle.Dash
        EDrawObjGraphic.DrawRectangle(myPen, CSng(VB6.ToPixelsX(dx, VB6.ScaleMode.Millimeters)), CSng(VB6.ToPixelsY(dy, VB6.ScaleMode.Millimeters)), CSng(VB6.ToPixelsX(dx2, VB6.ScaleMode.Millimeters)), CSng(VB6.ToPixelsY(dy2, VB6.ScaleMode.Millimeters)))

        myPen.Dispose()
    End Sub
    '----------------------------------------------------------------------------------------

    'MDIForm1 MouseDown 編集

    '--------------------------------------------------------------------------------------------------------
    Public Sub Edit_point1(ByRef X As Single, ByRef Y As Single, ByRef Shift As Short)
        ' Mouse-press dispatcher by H_flag: 1 places loaded data, 2 inserts at the point, 4
        ' registers a reference point, 0 picks items and 10 starts a comment. Any other value only
        ' marks the form as changed.
        EDrawObj.FormSaveCheck = True
        If EDrawObj.H_flag = 1 Then 'テキストデータのロード
            Active_Draw(X, Y)
            MDIForm1.ZumenLoadEditOn()
            Exit Sub
        ElseIf EDrawObj.H_flag = 2 Then '挿入
            ' The insert point is converted to drawing units in the same way as the comment start
            ' point.
            InsertPointX = (X - jele3(Eizumenid).Kitenx) * SsRitu
            InsertPointY = ((VB6.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6.ScaleMode.Millimeters) - Y) - jele3(Eizumenid).Kiteny) * SsRitu
            MDT2Load()
            ' After the insert, the scale is taken again from NowRitu, and the pick tolerance is
            ' twice that scale; for example, SsRitu = 1.5 gives SelectGosa = 3.
            SsRitu = jele3(Eizumenid).NowRitu
            SelectGosa = 2 * SsRitu
            E_FirstAdress = Etmemory(Eizumenid).Sof
            DrawDataSet()
            Catch_Shokika()
            Exit Sub
        ElseIf EDrawObj.H_flag = 4 Then '参照点の登録
            UndoLayerFlag = False
            Dim unumber As Short = 2
            UndoSet(unumber)
            jele3(Eizumenid).WK_Flag = Work_Type
            ' The point is stored and drawn only when Work_Type is True.
            If jele3(Eizumenid).WK_Flag Then
                EDrawObj.WK_KitenX = X
                EDrawObj.WK_KitenY = (VB6.FromPixelsY(UNewfig(Eizumenid).ClientRectangle.Height, VB6.ScaleMode.Millimeters)) - Y
                Edit_m.WK_Draw()

                RulerDraw1()


                MDIForm1.toolStripStatusLabel2.Text = ""

                MDIForm1.Toolbar1.Items("Swark").ToolTipText = My.Resources.str0653
                MDIForm1.wark_view_menu.Text = My.Resources.str0654
            End If
            Exit Sub
        ElseIf EDrawObj.H_flag = 0 Then '要素検索
            ' A press outside the current selection box starts a new pick. Without Shift (EShift =
            ' 0), the old highlight is erased and the selection cleared first, so with Shift the
            ' pick adds to it. Seekflag becomes True only when the click hit nothing. A press
            ' inside the box keeps the selection and sets Seekflag False.
            If CheckSelectBox(X, (VB6.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6.ScaleMode.Millimeters) - Y)) = False Then
                If (EShift = 0) Then
                    SeekDataDraw(Eizumenid)
                    ShokikaK()
                End If
                D1x = X
                D1y = VB6.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6.ScaleMode.Millimeters) - Y

                If Seek_Group() = True Then
                    Seekflag = False
                Else
                    Seekflag = True
                End If
                E_Edit()
            Else
                Seekflag = False
            End If

            Exit Sub
        ElseIf EDrawObj.H_flag = 10 Then 'テキスト
            ' KomentNew erases the previous preview using OldX/OldY as they still stand. Only
            ' after that are they moved to the new press point.
            Kx = X
            Ky = Y
            EditMode = "k"
            KomentNew(ColorTranslator.ToOle(Color.White))
            OldX = X
            OldY = Y
            MDIForm1.toolStripStatusLabel2.Text = My.Resources.str1155
            textparam.ShowDialog()
            EDrawObj.Text1.Focus()
            Exit Sub
        End If
    End Sub

    Public Sub Edit_point2(ByRef X As Single, ByRef Y As Single)
        ' Without a first corner, only the reset at the end runs.
        If D1x <> 0 And D1y <> 0 Then
            EDrawObj.drawPen.DashStyle = Drawing2D.DashStyle.Solid
            D2x = X
            D2y = VB6.FromPixelsY(UNewfig(Eizumenid).ClientRectangle.Height, VB6.ScaleMode.Millimeters) - Y
            If D1x < D2x Then
                Seek_Left = D1x
                Seek_Right = D2x
            Else
                Seek_Right = D1x
                Seek_Left = D2x
            End If
            If D1y < D2y Then
                Seek_Bottom = D1y
                Seek_Top = D2y
            Else
                Seek_Top = D1y
                Seek_Bottom = D2y
            End If
            ' A release within 1 mm of the press on both axes is treated as a click, and no box
            ' search runs. Example: from (10, 10) to (10.5, 10.8) nothing is searched.
            If Math.Abs(D1x - D2x) < 1 And Math.Abs(D1y - D2y) < 1 Then
            Else
                Seek_Shape()
                E_Edit()

            End If
        End If
        D1x = 0
        D1y = 0
        D2x = 0
        D2y = 0
    End Sub

    ''' <summary>
    ''' Picks the item under a single click, with SelectGosa as tolerance. It first tests the loose
    ''' mins of group 0 and stops at the first one CatchMimDataCheck accepts. When SeekCount is
    ''' unchanged, it tests every group and keeps the one whose left edge is nearest the click on
    ''' its left. It highlights a newly added group and returns True when something was picked.
    ''' </summary>
    Private Function Seek_Group() As Boolean

        Dim Wc As Boolean
        Dim GroupPtr As IntPtr
        Dim NextPtr As IntPtr


        Dim DataadrsGroupNum As Integer
        Dim DataadrsNum As Integer

        Dim TargetGroupID As Short
        Dim Counter2 As Short
        Dim GroupStart As Short
        Dim GMx As Single

        'ボックス指定で線の重なっている場合最初にヒットしたものとする為

        SelDownx = (D1x - jele3(Eizumenid).Kitenx) * SsRitu
        ' The click is converted to drawing units. D1y already has Y measured upward, so it is not
        ' flipped again.
        SelDowny = (D1y - jele3(Eizumenid).Kiteny) * SsRitu
        GMx = 0
        NextPtr = Etmemory(Eizumenid).Sog

        DataadrsNum = SeekCount
        DataadrsGroupNum = SeekCountGroup


        Do While Not NextPtr.Equals(IntPtr.Zero)
            GetGroup2(E_Groupdata, NextPtr)
            ' Finds group 0, whose uiCount gives the loop count and whose first min is read ahead.
            ' Without a group 0, GroupStart stays 0 and the min loop is skipped.
            If E_Groupdata.uiGroupID = 0 Then
                GroupStart = E_Groupdata.uiCount
                NextPtr = E_Groupdata.Lpstart
                GetMim2(E_Mindata, NextPtr)
                Exit Do
            End If
            NextPtr = E_Groupdata.Lpafter
        Loop

        For Counter2 = 1 To GroupStart
            ' A zero-width box is a vertical item: X must be within SelectGosa, and Y strictly
            ' between Bottom and Top, with no tolerance. A zero-height box is handled the same way
            ' with the axes swapped. Any other box is widened by SelectGosa on every side.
            If E_Mindata.Bounds.rectRight - E_Mindata.Bounds.rectLeft = 0 Then
                If Math.Abs(SelDownx - E_Mindata.Bounds.rectLeft) < SelectGosa Then
                    If E_Mindata.Bounds.Top > SelDowny And E_Mindata.Bounds.Bottom < SelDowny Then
                        If E_Mindata.uiGroupID = 0 Then
                            If Draw_m.CatchMimDataCheck(NextPtr) = True Then
                                Wc = True
                                Exit For
                            End If
                        End If
                    End If
                End If
            ElseIf E_Mindata.Bounds.Top - E_Mindata.Bounds.Bottom = 0 Then
                If Math.Abs(SelDowny - E_Mindata.Bounds.Bottom) < SelectGosa Then
                    If E_Mindata.Bounds.rectRight > SelDownx And E_Mindata.Bounds.rectLeft < SelDownx Then
                        If E_Mindata.uiGroupID = 0 Then
                            If Draw_m.CatchMimDataCheck(NextPtr) = True Then
                                Wc = True
                                Exit For
                            End If
                        End If
                    End If
                End If
            Else
                ' For a box item, SMimSelect must also return a non-zero pointer before
                ' CatchMimDataCheck is asked.
                If (E_Mindata.Bounds.rectRight + SelectGosa) >= SelDownx And SelDownx >= (E_Mindata.Bounds.rectLeft - SelectGosa) Then
                    If (E_Mindata.Bounds.Top + SelectGosa) >= SelDowny And SelDowny >= (E_Mindata.Bounds.Bottom - SelectGosa) Then
                        If E_Mindata.uiGroupID = 0 Then
                            If Not (SMimSelect(E_Mindata).Equals(IntPtr.Zero)) Then
                                If Draw_m.CatchMimDataCheck(NextPtr) = True Then
                                    Wc = True
                                    Exit For
                                End If
                            End If
                        End If
                    End If
                End If
            End If

            ' The next min is read ahead at the end of each pass, so E_Mindata always holds the
            ' record tested at the top.
            NextPtr = E_Mindata.Lpafter
            GetMim2(E_Mindata, NextPtr)
        Next

        GroupPtr = Etmemory(Eizumenid).Sog
        GetGroup2(E_Groupdata, GroupPtr)

        TargetGroupID = Etmemory(Eizumenid).Gid

        '--------------------------線や文字が該当しなかった場合行う
        If SeekCount = DataadrsNum Then
            Do While Not GroupPtr.Equals(IntPtr.Zero)

                ' Group 0 and deleted groups (uiCount = -1) are never picked here.
                If E_Groupdata.uiGroupID <> 0 And E_Groupdata.uiCount <> -1 Then
                    If E_Groupdata.Bounds.rectRight - E_Groupdata.Bounds.rectLeft = 0 Then
                        If Math.Abs(SelDownx - E_Groupdata.Bounds.rectLeft) < SelectGosa Then
                            ' For a vertical group, the click's height above Bottom must be less
                            ' than the group's height.
                            If Math.Abs(E_Groupdata.Bounds.Top - E_Groupdata.Bounds.Bottom) > Math.Abs(SelDowny - E_Groupdata.Bounds.Bottom) Then
                                ' GMx is the distance in mm from the group's left edge to the
                                ' click. Example: D1x = 50, left = 60, SsRitu = 2 and Kitenx = 10
                                ' give 50 − 30 + 10 = 30. The first hit goes through
                                ' CatchGroupDataCheck. A later hit with a smaller GMx replaces the
                                ' last slot once GroupDataCheck accepts it.
                                If GMx = 0 Then
                                    If Draw_m.CatchGroupDataCheck(GroupPtr) = True Then
                                        GMx = D1x - ((E_Groupdata.Bounds.rectLeft) / SsRitu) + jele3(Eizumenid).Kitenx
                                    End If
                                ElseIf GMx > ((D1x - ((E_Groupdata.Bounds.rectLeft) / SsRitu)) + jele3(Eizumenid).Kitenx) Then
                                    If Draw_m.GroupDataCheck(GroupPtr) = True Then
                                        SeekCatchGroup(SeekCountGroup) = GroupPtr
                                        GMx = D1x - ((E_Groupdata.Bounds.rectLeft) / SsRitu) + jele3(Eizumenid).Kitenx
                                    End If
                                End If
                            End If
                        End If
                    ElseIf E_Groupdata.Bounds.Top - E_Groupdata.Bounds.Bottom = 0 Then
                        If Math.Abs(SelDowny - E_Groupdata.Bounds.Bottom) < SelectGosa Then
                            If Math.Abs(E_Groupdata.Bounds.rectRight - E_Groupdata.Bounds.rectLeft) > Math.Abs(SelDownx - E_Groupdata.Bounds.rectLeft) Then
                                If GMx = 0 Then
                                    If Draw_m.CatchGroupDataCheck(GroupPtr) = True Then
                                        GMx = D1x - ((E_Groupdata.Bounds.rectLeft) / SsRitu) + jele3(Eizumenid).Kitenx
                                    End If
                                ElseIf GMx > ((D1x - ((E_Groupdata.Bounds.rectLeft) / SsRitu)) + jele3(Eizumenid).Kitenx) Then
                                    If Draw_m.GroupDataCheck(GroupPtr) = True Then
                                        SeekCatchGroup(SeekCountGroup) = GroupPtr
                                        GMx = D1x - ((E_Groupdata.Bounds.rectLeft) / SsRitu) + jele3(Eizumenid).Kitenx
                                    End If
                                End If
                            End If
                        End If
                    Else
                        If (E_Groupdata.Bounds.rectRight + SelectGosa) >= SelDownx And SelDownx >= (E_Groupdata.Bounds.rectLeft - SelectGosa) Then
                            If (E_Groupdata.Bounds.Top + SelectGosa) >= SelDowny And SelDowny >= (E_Groupdata.Bounds.Bottom - SelectGosa) Then
                                If GMx = 0 Then
                                    If Draw_m.CatchGroupDataCheck(GroupPtr) = True Then
                                        GMx = D1x - ((E_Groupdata.Bounds.rectLeft) / SsRitu) + jele3(Eizumenid).Kitenx
                                    End If
                                ElseIf GMx > ((D1x - ((E_Groupdata.Bounds.rectLeft) / SsRitu)) + jele3(Eizumenid).Kitenx) Then
                                    If Draw_m.GroupDataCheck(GroupPtr) = True Then
                                        SeekCatchGroup(SeekCountGroup) = GroupPtr
                                        GMx = D1x - ((E_Groupdata.Bounds.rectLeft) / SsRitu) + jele3(Eizumenid).Kitenx
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If

                GroupPtr = E_Groupdata.Lpafter
                GetGroup2(E_Groupdata, GroupPtr)
            Loop
            ' The highlight is drawn only when no loose min was picked and the group count grew.
            ' Each min of the last selected group is then redrawn dotted.
            If Wc = False Then
                If DataadrsGroupNum <> SeekCountGroup Then
                    GetGroup2(E_Groupdata, SeekCatchGroup(UBound(SeekCatchGroup)))
                    For GroupStart = 1 To E_Groupdata.uiCount
                        GetMim2(E_Mindata, E_Groupdata.Lpstart)
                        E_FirstAdress = E_Mindata.Lpstart
                        CatchReDraw()
                        E_Groupdata.Lpstart = E_Mindata.Lpafter
                    Next
                    Wc = True
                Else
                    Wc = False
                End If
            End If
        End If
        Return Wc
    End Function

    ''' <summary>
    ''' Box pick without tolerance: an item is taken only when its bounding box lies wholly inside
    ''' the Seek_* rectangle, converted to drawing units. Loose mins of group 0 go through
    ''' CatchMimDataCheck, and real groups that are not deleted go through CatchGroupDataCheck.
    ''' Groups added by this call are then highlighted, from the last to the first.
    ''' </summary>
    Private Sub Seek_Shape()

        Dim X_Left As Single
        Dim Y_Bottom As Single
        Dim X_Right As Single
        Dim Y_Top As Single

        Dim Counter As Short
        Dim Counter2 As Short
        Dim DataadrsNum As Integer
        Dim NextPtr As IntPtr
        Dim GroupPtr As IntPtr

        Dim GroupStart As Short

        ' Seek_* are in canvas mm, so they are converted like the click point: subtract Kiten,
        ' multiply by SsRitu.
        X_Left = ((Seek_Left - jele3(Eizumenid).Kitenx) * SsRitu)
        Y_Bottom = ((Seek_Bottom - jele3(Eizumenid).Kiteny) * SsRitu)
        X_Right = ((Seek_Right - jele3(Eizumenid).Kitenx) * SsRitu)
        Y_Top = ((Seek_Top - jele3(Eizumenid).Kiteny) * SsRitu)
        NextPtr = Etmemory(Eizumenid).Sog

        GroupStart = 0
        DataadrsNum = SeekCountGroup
        Do Until NextPtr.Equals(IntPtr.Zero)
            GetGroup2(E_Groupdata, NextPtr)
            If E_Groupdata.uiGroupID = 0 Then
                GroupStart = E_Groupdata.uiCount
                NextPtr = E_Groupdata.Lpstart
                GetMim2(E_Mindata, NextPtr)
                Exit Do
            End If
            NextPtr = E_Groupdata.Lpafter
        Loop

        For Counter2 = 1 To GroupStart

            If X_Left <= E_Mindata.Bounds.rectLeft Then '左の枠の中に入っているか確認

                If Y_Bottom <= E_Mindata.Bounds.Bottom Then  '上の枠の中に入っているか確認

                    If X_Right >= E_Mindata.Bounds.rectRight Then '右の枠の中に入っているか確認

                        If Y_Top >= E_Mindata.Bounds.Top Then '下の枠の中に入っているか確認

                            If E_Mindata.uiGroupID = 0 Then

                                Call CatchMimDataCheck(NextPtr)

                            End If
                        End If
                    End If
                End If
            End If
            NextPtr = E_Mindata.Lpafter
            GetMim2(E_Mindata, NextPtr)
        Next

        GroupPtr = Etmemory(Eizumenid).Sog
        GetGroup2(E_Groupdata, GroupPtr)
        Do While Not GroupPtr.Equals(IntPtr.Zero)
            If X_Left <= E_Groupdata.Bounds.rectLeft Then

                If Y_Bottom <= E_Groupdata.Bounds.Bottom Then

                    If X_Right >= E_Groupdata.Bounds.rectRight Then

                        If Y_Top >= E_Groupdata.Bounds.Top Then

                            If E_Groupdata.uiCount <> -1 And E_Groupdata.uiGroupID <> 0 Then '削除されたグループは拾わない

                                CatchGroupDataCheck(GroupPtr)

                            End If
                        End If
                    End If
                End If
            End If
            GroupPtr = E_Groupdata.Lpafter
            GetGroup2(E_Groupdata, GroupPtr)
        Loop

        ' Only the slots above the count on entry are highlighted, so groups selected earlier are
        ' not drawn again.
        If DataadrsNum <> SeekCountGroup Then
            For Counter = UBound(SeekCatchGroup) To DataadrsNum + 1 Step -1
                GetGroup2(E_Groupdata, SeekCatchGroup(Counter))
                For Counter2 = 1 To E_Groupdata.uiCount
                    GetMim2(E_Mindata, E_Groupdata.Lpstart)
                    E_FirstAdress = E_Mindata.Lpstart
                    CatchReDraw()
                    E_Groupdata.Lpstart = E_Mindata.Lpafter
                Next
            Next
        End If
    End Sub
    ''' <summary>
    ''' Highlights the whole selection: each min of each selected group, then each loose min.
    ''' CatchFlag stays True during the drawing.
    ''' </summary>
    Private Sub CatchDraw()

        Dim DataadrsNum As Integer
        Dim GroupStart As Integer

        CatchFlag = True
        If UBound(SeekCatchGroup) <> 0 Then
            For GroupStart = 1 To SeekCountGroup
                GetGroup2(E_Groupdata, SeekCatchGroup(GroupStart))
                For DataadrsNum = 1 To E_Groupdata.uiCount
                    GetMim2(E_Mindata, E_Groupdata.Lpstart)
                    E_FirstAdress = E_Mindata.Lpstart
                    CatchReDraw()
                    E_Groupdata.Lpstart = E_Mindata.Lpafter
                Next
            Next
        End If

        If UBound(SeekCatchdata) <> 0 Then
            ' The offsets left in E_Groupdata by the group loop are cleared before the loose mins
            ' are drawn.
            E_Groupdata.OfsetX = 0
            E_Groupdata.OfsetY = 0
            For DataadrsNum = 1 To SeekCount
                GetMim2(E_Mindata, SeekCatchdata(DataadrsNum))
                E_FirstAdress = E_Mindata.Lpstart
                CatchReDraw()
            Next
        End If
        CatchFlag = False

    End Sub

    ''' <summary>
    ''' Moves the drag preview, stored in slot 0 of jele3, to the cursor minus the offset
    ''' CopyBaseKiten recorded. With Shift equal to 1 or 3, only the axis that moved farther from
    ''' the drawing's own origin follows the cursor. Example: origin (10, 10), dx4 = 25 and dy4 = 12
    ''' give |2| &lt; |15|, so the preview is at (25, 10). Errors are ignored.
    ''' </summary>
    Public Sub Drag_Draw(ByRef X As Single, ByRef Y As Single, ByRef Shift As Short)
        Dim dx4 As Single
        Dim dy4 As Single
        On Error Resume Next
        dx4 = X - jele3(0).WK_HL
        dy4 = Y - jele3(0).WK_VR
        If Shift = 1 Or Shift = 3 Then
            If Math.Abs(dy4 - jele3(Eizumenid).Kiteny) < Math.Abs(dx4 - jele3(Eizumenid).Kitenx) Then
                jele3(0).Kitenx = dx4
                jele3(0).Kiteny = jele3(Eizumenid).Kiteny
            Else
                jele3(0).Kitenx = jele3(Eizumenid).Kitenx
                jele3(0).Kiteny = dy4
            End If
        Else
            jele3(0).Kitenx = dx4
            jele3(0).Kiteny = dy4
        End If
        SeekDataDraw(0)
    End Sub

    Public Sub DXF_Drag_Draw(ByRef X As Single, ByRef Y As Single, ByRef Shift As Short)

        ' The preview origin is placed so that the loaded data's minimum corner, scaled by SsRitu,
        ' follows the cursor with the capture correction. Each read record is then drawn into slot
        ' 0.
        jele3(0).Kitenx = X - (EsDMinix / SsRitu) + EDrawObj.ECatchHoseiX
        jele3(0).Kiteny = Y - (EsDMiniy / SsRitu) - EDrawObj.ECatchHoseiY

        SpDraw = False
        Dim i As Integer
        For i = 1 To iReadcount
            Databuff1 = ReadEleData(i)
            Dataread2.Mread4(0, SsRitu)
        Next i

    End Sub
    Public Property EditType() As Short
        Get
            '取得
            Return iEditType
        End Get
        Set(ByVal Value As Short) '設定
            iEditType = Value
        End Set
    End Property

    Public Property Seek_Left() As Single
        Get
            Return rSeek_Left
        End Get
        Set(ByVal value As Single)
            rSeek_Left = value
        End Set
    End Property

    Public Property Seek_Top() As Single
        Get
            Return rSeek_Top
        End Get
        Set(ByVal value As Single)
            rSeek_Top = value
        End Set
    End Property

    Public Property Seek_Right() As Single
        Get
            Return rSeek_Right
        End Get
        Set(ByVal value As Single)
            rSeek_Right = value
        End Set
    End Property

    Public Property Seek_Bottom() As Single
        Get
            Return rSeek_Bottom
        End Get
        Set(ByVal value As Single)
            rSeek_Bottom = value
        End Set
    End Property


    ''' <summary>
    ''' Resets the selection flags and then ends the current mode. In H_flag 1 it runs
    ''' Catch_Shokika1. In H_flag 10 it erases the comment preview before Catch_Shokika2. Every
    ''' other mode runs Catch_Shokika2 only.
    ''' </summary>
    Public Sub Catch_Shokika()
        Seekflag = False
        ESeekmaxx = 0
        ESeekminix = 0
        EDrawObj.CatchFlag = 0
        ShokikaFlag = True
        If EDrawObj.H_flag = 1 Then
            ESeekmaxx = 0
            ESeekminix = 0
            Catch_Shokika1()

        ElseIf EDrawObj.H_flag = 10 Then
            KomentNew(ColorTranslator.ToOle(Color.White))
            Catch_Shokika2()
        Else
            Catch_Shokika2()
        End If
    End Sub
    ''' <summary>
    ''' Deletes every selected loose min and group. It refuses, before taking any undo snapshot,
    ''' when a selected group has LinkCopyCount above 0. When no group with uiCount other than -1
    ''' remains afterwards, the drawing memory is set up again from Som and the drawing is marked as
    ''' not read.
    ''' </summary>
    Public Sub Delete()
        Dim csta As Boolean = False
        Dim i As Integer
        Dim d1 As IntPtr
        Dim d2 As IntPtr
        Dim OfGr As M_GroupData
        For i = 1 To SeekCountGroup
            If SeekCatchGroup(i).Equals(IntPtr.Zero) = False Then
                GetGroup2(OfGr, SeekCatchGroup(i))
                If OfGr.LinkCopyCount > 0 Then
                    MsgBox(My.Resources.str1334)
                    Exit Sub
                End If
            End If
        Next

        UndoLayerFlag = False
        UndoSet(2)
        ' A white pen is set before the selection is redrawn, so the selected items are erased
        ' from the canvas; the pen colour is then restored.
        EDrawObj.drawPen.Color = Color.White
        SeekDataDraw(Eizumenid)
        UNewfig(Eizumenid).drawPen.Color = UNewfig(Eizumenid).ForeColor


        ' If the selection cannot be copied, the method stops after the undo snapshot but before
        ' anything is deleted.
        If SeekData_Memory() = False Then Exit Sub

        For i = 1 To SeekCount
            DeleteMimData(SeekCatchdata(i), Eizumenid)
        Next
        For i = 1 To SeekCountGroup
            DeleteGroupData(SeekCatchGroup(i), Eizumenid)
        Next
        SeekCount = 0
        SeekCountGroup = 0
        ReDim SeekCatchdata(0)
        ReDim SeekCatchGroup(0)
        Catch_Shokika()

        ' Only groups with uiCount = -1 are treated as deleted; any other group keeps csta True.
        d1 = Etmemory(Eizumenid).Sog
        Do While Not d1.Equals(IntPtr.Zero)
            GetGroup2(E_Groupdata, d1)
            If E_Groupdata.uiCount <> -1 Then
                csta = True
            End If
            d1 = E_Groupdata.Lpafter
        Loop
        If csta = False Then
            i = 0
            d2 = IntPtr.Zero
            ' Zero pointer values are written in 4-byte steps, from Som up to 16777216 bytes,
            ' which takes 4194304 writes before First_M_set runs.
            Do Until i >= 16777216
                Setmemory(Etmemory(Eizumenid).Som.Increment(i), d2, 4)
                i = i + 4
            Loop
            First_M_set(Etmemory(Eizumenid).Som, 16777216)
            jele3(Eizumenid).First_Read = False
            MenueDim()
        End If
    End Sub

    ''' <summary>
    ''' Marks the drawing as not read when Soc is zero, then updates the load and edit state of the
    ''' main form.
    ''' </summary>
    Public Sub Catch_Shokika1()
        Shokika1()
        If Etmemory(Eizumenid).Soc.Equals(IntPtr.Zero) Then
            jele3(Eizumenid).First_Read = False
        End If
        MDIForm1.ZumenLoadEditOn()
    End Sub

    Public Sub Catch_Shokika2()
        ' UBound above 0 means at least one slot is in use, because slot 0 is never used.
        If UBound(SeekCatchdata) <> 0 Or UBound(SeekCatchGroup) <> 0 Then
            '描画物をリフレッシュ
            '------------------------------------------------------------------------
            SeekDataDraw(Eizumenid)
        End If
        '------------------------------------------------------------------------
        MDIForm1.toolStripStatusLabel2.Text = ""
        ' The global copies of the selection are released before the remaining state is cleared.
        EditMode = ""
        FreeSeekMemory()

        ShokikaK()
        Shokika1()


    End Sub

    ''' <summary>
    ''' Releases the selection lists that SeekData_Memory allocates in M_Hdc and G_Hdc, and clears
    ''' both handles.
    ''' </summary>
    Private Sub FreeSeekMemory()
        If Not M_Hdc.Equals(IntPtr.Zero) Then
            GlobalUnlock(M_Hdc)
            GlobalFree(M_Hdc)
            M_Hdc = IntPtr.Zero
        End If
        If Not G_Hdc.Equals(IntPtr.Zero) Then
            GlobalUnlock(G_Hdc)
            GlobalFree(G_Hdc)
            G_Hdc = IntPtr.Zero
        End If
    End Sub

    ''' <summary>
    ''' Copies SeekCatchdata(1..SeekCount) and SeekCatchGroup(1..SeekCountGroup) into zero-filled
    ''' global buffers of one IntPtr per entry, and leaves their locked addresses in M_Hdc and
    ''' G_Hdc. Example: 3 mins with an 8-byte IntPtr take 24 bytes. A count of 0 gives a zero
    ''' address. Callers should run FreeSeekMemory before calling again.
    ''' </summary>
    Public Function SeekData_Memory() As Boolean
        Dim Count As Short
        Dim MemoryCount As Short
        Dim Work_Hdc As IntPtr
        Dim Work_Hdc2 As IntPtr
        Dim DatFlg As Boolean = False

        If SeekCount <> 0 Then
            M_Hdc = GlobalAlloc(&H40, SeekCount * Marshal.SizeOf(GetType(IntPtr)))
            M_Hdc = GlobalLock(M_Hdc)

            ' If the lock fails, str1156 is shown and False is returned; when this happens for
            ' M_Hdc, G_Hdc is not touched.
            If M_Hdc.Equals(IntPtr.Zero) Then
                MsgBox(My.Resources.str1156)
                Return DatFlg
            End If
        Else
            M_Hdc = IntPtr.Zero

        End If


        If SeekCountGroup <> 0 Then
            G_Hdc = GlobalAlloc(&H40, SeekCountGroup * Marshal.SizeOf(GetType(IntPtr)))
            G_Hdc = GlobalLock(G_Hdc)

            If G_Hdc.Equals(IntPtr.Zero) Then
                MsgBox(My.Resources.str1156)
                Return DatFlg
            End If
        Else
            G_Hdc = IntPtr.Zero
        End If


        Work_Hdc = M_Hdc
        Work_Hdc2 = G_Hdc
        For MemoryCount = 1 To SeekCount
            Setmemory(Work_Hdc, SeekCatchdata(MemoryCount), Marshal.SizeOf(GetType(IntPtr)))
            Work_Hdc = Work_Hdc.Increment(Marshal.SizeOf(GetType(IntPtr)))
        Next
        For Count = 1 To SeekCountGroup
            Setmemory(Work_Hdc2, SeekCatchGroup(Count), Marshal.SizeOf(GetType(IntPtr)))
            Work_Hdc2 = Work_Hdc2.Increment(Marshal.SizeOf(GetType(IntPtr)))
        Next
        DatFlg = True
        Return DatFlg
    End Function

    ''' <summary>
    ''' Redraws every selected loose min and every min of each selected group in the current pen, to
    ''' take the highlight off them. For groups, it steps from min to min through the E_FirstAdress
    ''' value that DrawTargetMin leaves at each min's Lpafter.
    ''' </summary>
    Public Sub SeekDataDraw(ByRef zumenid As Short)

        Dim DataadrsNum As Integer
        Dim GroupStart As Integer

        ' Offsets are cleared so that loose mins are not drawn with a group offset left from
        ' earlier.
        E_Groupdata.OfsetX = 0
        E_Groupdata.OfsetY = 0

        '一度描画したEDITLOADオブジェクトを元に戻す
        '----------------------------------------------------------
        For DataadrsNum = 1 To SeekCount
            Call DrawTargetMin(SeekCatchdata(DataadrsNum), zumenid)
        Next
        For GroupStart = 1 To SeekCountGroup
            Call GetGroup2(E_Groupdata, SeekCatchGroup(GroupStart))
            For DataadrsNum = 1 To E_Groupdata.uiCount
                DrawTargetMin(E_Groupdata.Lpstart, zumenid)
                E_Groupdata.Lpstart = E_FirstAdress
            Next DataadrsNum
        Next

    End Sub
    ''' <summary>
    ''' Collects all line elements, sorts them by start and end X and finds exact duplicates. It
    ''' returns True when any duplicate was found. If a grouped min exists, it returns False with
    ''' existGroup True, and no sort or search runs. LineEleInfo and DoubleLineEleInfo are never
    ''' cleared here, so DoubleLineStr_Reset must run between searches.
    ''' </summary>
    Public Function DoubleLineSerch(ByRef existGroup As Boolean) As Boolean
        Dim isFoundDoubleLine As Boolean = False
        Dim structureSize As Short = 0
        LineElementPick(structureSize, existGroup)
        If existGroup Then
            Return isFoundDoubleLine
        End If
        LineEleInfo.Sort(AddressOf CompareStartX)
        DoubleLineElementPick(structureSize, LineEleInfo, DoubleLineEleInfo)

        If DoubleLineEleInfo.Count <> 0 Then
            isFoundDoubleLine = True
        Else
            isFoundDoubleLine = False
        End If
        Return isFoundDoubleLine
    End Function

    ''' <summary>
    ''' Walks LayerCnt layers from Sol through lpNext, the dataCount mins of each layer through
    ''' lpLayerNext, and the uiCount elements of each min through Lpafter. Each line element is
    ''' recorded with its X range ordered, its element address, its min address and its layer id.
    ''' nowElePtr walks the mins, and nowMimPtr walks the layers and then the elements.
    ''' </summary>
    Public Sub LineElementPick(ByRef structureSize As Short, ByRef existGroup As Boolean)
        Dim dataInfo As EleXpositionAddress
        Dim nowLayerInfo As M_Layer
        Dim nowMimInfo As M_MinData
        Dim nowElePtr As IntPtr
        Dim nowEleInfo As DataElement
        Dim nowMimPtr As IntPtr
        Dim layerLoopCount As Short
        Dim mimLoopCount As Short
        Dim eleLoopCount As Short

        nowLayerInfo.Initialize()
        nowMimInfo.Initialize()
        nowEleInfo.Initialize()
        dataInfo.Initialize()

        nowMimPtr = Etmemory(Eizumenid).Sol

        For layerLoopCount = 0 To Etmemory(Eizumenid).LayerCnt - 1
            Call GetLayerWrapper(nowLayerInfo, nowMimPtr)
            nowElePtr = nowLayerInfo.lpStart

            For mimLoopCount = 0 To nowLayerInfo.dataCount - 1
                Call GetMim2(nowMimInfo, nowElePtr)
                nowMimPtr = nowMimInfo.Lpstart

                ' It stops at the first grouped min, with LineEleInfo already holding the lines
                ' found so far.
                If nowMimInfo.uiGroupID <> 0 Then
                    existGroup = True
                    Return
                End If

                For eleLoopCount = 0 To nowMimInfo.uiCount - 1
                    Call GetEle2(nowEleInfo, nowMimPtr)
                    ' X is rounded to 0.01 only in the local copy, and the stored element is left
                    ' as it is. The conversion to Int32 rounds to nearest; for example, 3.146 ×
                    ' 100 = 314.6 becomes 315, giving 3.15.
                    nowEleInfo.X1 = CType((nowEleInfo.X1 * 100), Int32) / 100
                    nowEleInfo.X2 = CType((nowEleInfo.X2 * 100), Int32) / 100
                    If nowEleInfo.uiType = DataType.dxfLine Then
                        If nowEleInfo.X1 <= nowEleInfo.X2 Then
                            dataInfo.startX = nowEleInfo.X1
                            dataInfo.endX = nowEleInfo.X2
                        Else
                            dataInfo.startX = nowEleInfo.X2
                            dataInfo.endX = nowEleInfo.X1
                        End If
                        dataInfo.EleAddress = nowMimPtr
                        dataInfo.MimAddress = nowElePtr
                        dataInfo.layerID = nowLayerInfo.layerID
                        LineEleInfo.Add(dataInfo)
                        structureSize += 1
                    End If
                    nowMimPtr = nowEleInfo.Lpafter
                Next

                nowElePtr = nowMimInfo.lpLayerNext
            Next

            nowMimPtr = nowLayerInfo.lpNext
        Next
    End Sub

    ''' <summary>
    ''' Expects str_line to be sorted by startX and endX. For each entry j, it compares the
    ''' following entries while startX, endX and layer are all equal. Both elements are read again,
    ''' rounded to 0.01 and put in a common direction. When all four coordinates match, the later
    ''' entry is added to str_d_line unless its element is already listed, so the first of each set
    ''' of duplicates stays.
    ''' </summary>
    Public Sub DoubleLineElementPick(ByVal structureSize As Short, ByRef str_line As List(Of EleXpositionAddress), ByRef str_d_line As List(Of EleXpositionAddress))
        Dim i, j As Short
        Dim x_pos1, x_pos2, layerId As Single
        Dim data1, data2 As DataElement
        Dim secondEleLoopCount As Short
        Dim vari As Boolean = False
        Dim wari1 As Single
        i = 0
        j = 0
        secondEleLoopCount = 0
        wari1 = 0

        ' j stops one short of the end, so index j + 1 always exists. The inner loop ends at the
        ' first entry that differs in startX, endX or layer, or past the last entry.
        While j < structureSize - 1
            x_pos1 = str_line(j).startX
            x_pos2 = str_line(j).endX
            layerId = str_line(j).layerID
            secondEleLoopCount = j + 1
            Do While x_pos1 = str_line(secondEleLoopCount).startX And x_pos2 = str_line(secondEleLoopCount).endX And layerId = str_line(secondEleLoopCount).layerID
                '2個目の要素のアドレスをストラクチャーから取得してデータを取得
                Call GetEle2(data1, str_line(j).EleAddress)
                Call GetEle2(data2, str_line(secondEleLoopCount).EleAddress)
                data1.X1 = CType((data1.X1 * 100), Int32) / 100
                data1.X2 = CType((data1.X2 * 100), Int32) / 100
                data1.Y1 = CType((data1.Y1 * 100), Int32) / 100
                data1.Y2 = CType((data1.Y2 * 100), Int32) / 100
                data2.X1 = CType((data2.X1 * 100), Int32) / 100
                data2.X2 = CType((data2.X2 * 100), Int32) / 100
                data2.Y1 = CType((data2.Y1 * 100), Int32) / 100
                data2.Y2 = CType((data2.Y2 * 100), Int32) / 100

                ' Lines are put in left-to-right order, and vertical lines bottom-to-top. Example:
                ' (10, 5)-(0, 0) becomes (0, 0)-(10, 5), so it matches a line drawn the other way.
                If data1.X1 > data1.X2 Then
                    wari1 = data1.X1
                    data1.X1 = data1.X2
                    data1.X2 = wari1
                    wari1 = data1.Y1
                    data1.Y1 = data1.Y2
                    data1.Y2 = wari1
                ElseIf data1.X1 = data1.X2 Then
                    If data1.Y1 > data1.Y2 Then
                        wari1 = data1.X1
                        data1.X1 = data1.X2
                        data1.X2 = wari1
                        wari1 = data1.Y1
                        data1.Y1 = data1.Y2
                        data1.Y2 = wari1
                    End If
                End If

                If data2.X1 > data2.X2 Then
                    wari1 = data2.X1
                    data2.X1 = data2.X2
                    data2.X2 = wari1
                    wari1 = data2.Y1
                    data2.Y1 = data2.Y2
                    data2.Y2 = wari1
                ElseIf data2.X1 = data2.X2 Then
                    If data2.Y1 > data2.Y2 Then
                        wari1 = data2.X1
                        data2.X1 = data2.X2
                        data2.X2 = wari1
                        wari1 = data2.Y1
                        data2.Y1 = data2.Y2
                        data2.Y2 = wari1
                    End If
                End If

                ' With three identical lines A, B and C, pass A adds B and C, and pass B finds C
                ' already listed.
                If data1.X1 = data2.X1 And data1.X2 = data2.X2 And data1.Y1 = data2.Y1 And data1.Y2 = data2.Y2 Then
                    For i = 0 To str_d_line.Count - 1
                        If CType(str_d_line(i).EleAddress, IntPtr) = str_line(secondEleLoopCount).EleAddress Then
                            vari = True
                            Exit For
                        End If
                    Next
                    If vari = False Then
                        str_d_line.Add(str_line(secondEleLoopCount))
                    End If
                End If

                secondEleLoopCount += 1
                vari = False
                If secondEleLoopCount > structureSize - 1 Then
                    Exit Do
                End If
            Loop
            j += 1
        End While
    End Sub

    ''' <summary>
    ''' Orders by startX, then by endX when startX values are equal.
    ''' </summary>
    Public Function CompareStartX(ByVal x1 As EleXpositionAddress, ByVal x2 As EleXpositionAddress) As Short
        If x1.startX = x2.startX Then
            Return x1.endX.CompareTo(x2.endX)
        Else
            Return x1.startX.CompareTo(x2.startX)
        End If
    End Function

    Public Function DoubleLineDelete() As Object
        Dim ret As Object
        Dim i As Short

        ' Each listed duplicate is deleted through its element address together with its min
        ' address.
        If DoubleLineEleInfo.Count <> 0 Then
            Dim ElePtr As IntPtr
            Dim MimPtr As IntPtr
            For i = 0 To DoubleLineEleInfo.Count - 1
                ElePtr = DoubleLineEleInfo.Item(i).EleAddress
                MimPtr = DoubleLineEleInfo.Item(i).MimAddress
                Call DeleteEleData(ElePtr, MimPtr)
            Next
        End If
        Return ret
    End Function
    ''' <summary>
    ''' Empties both lists by removing from the end, so every RemoveAt index stays valid. The counts
    ''' are taken before removal starts.
    ''' </summary>
    Public Sub DoubleLineStr_Reset()
        Dim i, j As Short
        Dim cnt1 As Short
        Dim cnt2 As Short
        cnt1 = LineEleInfo.Count
        cnt2 = DoubleLineEleInfo.Count
        For i = 0 To cnt1 - 1
            LineEleInfo.RemoveAt(cnt1 - 1 - i)
        Next
        For j = 0 To cnt2 - 1
            DoubleLineEleInfo.RemoveAt(cnt2 - 1 - j)
        Next
    End Sub
End Class

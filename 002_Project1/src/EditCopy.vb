' Carries out the copy and move edits on the selected mins and groups of the current drawing, and
' turns link copies back into ordinary groups. An EditData instance handles base-point picking,
' dragging and drawing. When EditMode is "K", the next click runs Edit_Exe if CopyMode is set and
' EditMove_Exe if not; any other click only picks the base point. Both actions take an undo
' snapshot first, then work on the selection in SeekCatchdata and SeekCatchGroup, and finally
' reset shared state (MoveShokika, Shokika1). A link copy is a group with LinkCopySourceGroupID
' set and an OfsetX/OfsetY, while its source group counts its copies in LinkCopyCount.
Option Strict Off
Option Explicit On

Friend Class EditCopy
    ''' <summary>
    ''' Helper that this class hands picking, dragging, drawing and parameter work to; it is created
    ''' in New and used by every delegating method.
    ''' </summary>
    Dim DataEdit As EditData
    Dim iEditType As Short
    ''' <summary>
    ''' Chooses the action on the confirming click in Edit_point1: True creates link copies, False
    ''' moves the selection.
    ''' </summary>
    Public CopyMode As Boolean
    Sub New()
        DataEdit = New EditData
    End Sub
    ''' <summary>
    ''' Passes the call through to the helper so that its own set-up runs.
    ''' </summary>
    Sub Constracta()
        DataEdit.Constracta()
    End Sub
    ''' <summary>
    ''' Adds up the uiCount of each selected min, reading each one in turn into the shared
    ''' E_Mindata, which ends up holding the last selected min.
    ''' </summary>
    Private Function CopyIni() As Short
        Dim i As Short
        Dim lSeekCount As Short
        lSeekCount = SeekCount
        For i = 1 To lSeekCount
            GetMim2(E_Mindata, SeekCatchdata(i))
            CopyIni = CopyIni + E_Mindata.uiCount
        Next i
    End Function
    ''' <summary>
    ''' Moves every selected min and group by the distance from the base point to (X, Y). A moved
    ''' link copy only changes its offset, while a moved source group moves its data and offsets its
    ''' copies back by the same amount so they stay where they were.
    ''' </summary>
    Private Sub EditMove_Exe(ByRef X As Single, ByRef Y As Single)
        UndoLayerFlag = False
        Dim Membp As IntPtr
        Dim Membuff1 As IntPtr
        Dim MDp As IntPtr
        Dim GBp As IntPtr
        Dim mimbp As IntPtr
        Dim mimbuff1 As IntPtr
        Dim i As Short
        Dim ln As Short
        Dim hoseix As Single
        Dim hoseiy As Single
        Dim lSeekCount As Short
        Dim lSeekCountgroup As Short
        Dim wkcount As Short
        Dim wkcounta As Short
        Dim wkptr As IntPtr
        Dim wkptra As IntPtr
        Dim Mindt As M_MinData
        Dim Eledt As DataElement
        Dim Grdt As M_GroupData
        Dim Grdta As M_GroupData
        Dim Eledta As DataElement
        Dim Eptr As IntPtr
        Dim ptr1 As IntPtr
        Dim ptr2 As IntPtr
        Dim ptr3 As IntPtr
        Dim ptra As IntPtr
        Dim iErr As Short

        ' Snapshot taken before any data changes, so the move can be undone as one step.
        iErr = 2
        Call UndoSet(iErr)


        '基点システムではなく実座標で行う
        hoseix = (X - jele3(0).WK_HL - jele3(Eizumenid).Kitenx) * SsRitu
        ' Offset is the click point less the sheet origin (WK_HL/WK_VR) and the base point, scaled
        ' by SsRitu into data units.
        hoseiy = (Y - jele3(0).WK_VR - jele3(Eizumenid).Kiteny) * SsRitu
        ' With EShift = 1 the move keeps to one axis and the smaller component is dropped, e.g.
        ' (5, -12) becomes (0, -12).
        If EShift = 1 Then
            If (Math.Abs(hoseix) < Math.Abs(hoseiy)) Then
                hoseix = 0
            Else
                hoseiy = 0
            End If
        End If

        ' The selection box moves with the data so that later hit tests and redraws match the new
        ' position.
        ESeekminix = ESeekminix + hoseix
        ESeekminiy = ESeekminiy + hoseiy
        ESeekmaxx = ESeekmaxx + hoseix
        ESeekmaxy = ESeekmaxy + hoseiy

        ' Each target is drawn with a white pen both before and after it moves, and the pen is set
        ' back to ForeColor once both loops end.
        UNewfig(Eizumenid).drawPen.Color = Color.White

        E_Groupdata.OfsetX = 0
        E_Groupdata.OfsetY = 0

        lSeekCount = SeekCount
        For ln = 1 To lSeekCount
            wkptr = SeekCatchdata(ln)
            If (wkptr.Equals(IntPtr.Zero)) Then
                Continue For
            End If
            E_Groupdata.OfsetX = 0
            E_Groupdata.OfsetY = 0
            DataEdit.DrawTargetMin(wkptr, Eizumenid)
            ' Move the min's data and then rebuild its bounding box, because moveMimPos alone does
            ' not update the box.
            MemoryDataEdit.moveMimPos(wkptr, hoseix, hoseiy)
            MemoryDataEdit.reSetMimBoundingBox(wkptr)
            DataEdit.DrawTargetMin(wkptr, Eizumenid)
        Next ln
        If (SeekCount > 0) Then
            ' Loose mins moved above may belong to the group whose ID is 0, so that group's
            ' bounding box is rebuilt as well.
            wkptr = MemoryDataEdit.getGroupPtrFromGroupID(0)
            If Not (wkptr.Equals(IntPtr.Zero)) Then
                MemoryDataEdit.reSetGroupBoundingBox(wkptr)
            End If
        End If

        lSeekCountgroup = SeekCountGroup
        For i = 1 To lSeekCountgroup
            GBp = SeekCatchGroup(i)
            If (GBp.Equals(IntPtr.Zero)) Then
                Continue For
            End If
            DataEdit.DrawTargetGroup(GBp, Eizumenid)
            GetGroup2(Grdt, GBp)
            ' A link copy keeps no data of its own to move, so shifting its offset is enough to
            ' place it at the new position.
            If (Grdt.LinkCopySourceGroupID <> 0) Then
                Grdt.OfsetX = Grdt.OfsetX + hoseix
                Grdt.OfsetY = Grdt.OfsetY + hoseiy
                SetGroupWrapper(GBp, Grdt)
                MemoryDataEdit.reSetGroupBoundingBox(GBp)
                DataEdit.DrawTargetGroup(GBp, Eizumenid)
            Else
                ' Source group: each copy is drawn at the source data plus its own offset, so
                ' every copy found in the layer's group chain (from Sog through Lpafter, at most
                ' Gid + 1 steps) has the offset subtracted, which keeps the copies still once the
                ' source data moves by +offset.
                If (Grdt.LinkCopyCount <> 0) Then
                    MDp = Etmemory(Eizumenid).Sog
                    For ln = 0 To Etmemory(Eizumenid).Gid
                        If (MDp.Equals(IntPtr.Zero)) Then
                            Exit For
                        End If
                        GetGroup2(Grdta, MDp)
                        If (Grdt.uiGroupID = Grdta.LinkCopySourceGroupID) Then
                            Grdta.OfsetX = Grdta.OfsetX - hoseix
                            Grdta.OfsetY = Grdta.OfsetY - hoseiy
                            SetGroupWrapper(MDp, Grdta)
                        End If
                        MDp = Grdta.Lpafter
                    Next
                End If
                wkptr = Grdt.Lpstart
                ' Walk the group's min chain, bounded by uiCount and stopped early at a null link,
                ' and move each min by the offset.
                For ln = 1 To Grdt.uiCount
                    If (wkptr.Equals(IntPtr.Zero)) Then
                        Exit For
                    End If
                    GetMim2(Mindt, wkptr)

                    MemoryDataEdit.moveMimPos(wkptr, hoseix, hoseiy)
                    wkptr = Mindt.Lpafter
                Next ln
                MemoryDataEdit.reSetGroupBoundingBox(GBp)
                DataEdit.DrawTargetGroup(GBp, Eizumenid)

            End If

        Next i
        UNewfig(Eizumenid).drawPen.Color = UNewfig(Eizumenid).ForeColor

        EditMode = ""
        Call MoveShokika()
    End Sub
    ''' <summary>
    ''' Ends a move: redraws the selection with a dotted pen and then restores a solid one, replaces
    ''' the shared working buffers with freshly initialised structures, clears the selection
    ''' counters and flags, and sets ShokikaFlag.
    ''' </summary>
    Private Sub MoveShokika()
        Dim Grdt As M_GroupData
        Grdt = New M_GroupData
        Call Grdt.Initialize()
        Dim Mindt As M_MinData
        Mindt = New M_MinData
        Call Mindt.Initialize()
        Dim Eledt As DataElement
        Eledt = New DataElement
        Call Eledt.Initialize()

        MDIForm1.toolStripStatusLabel2.Text = My.Resources.str1130
        EDrawObj.drawPen.DashStyle = Drawing2D.DashStyle.Dot
        '移動後データ再描画(黒色)
        DataEdit.SeekDataDraw(Eizumenid)
        '選択データの再描画（黒 DashStyle=Dot)
        EDrawObj.drawPen.DashStyle = Drawing2D.DashStyle.Solid

        EditMode = ""
        E_Groupdata = Grdt
        E_Mindata = Mindt
        Databuff1 = Eledt
        iReadcount = 0
        EDrawObj.H_flag = 0
        EDrawObj.CatchFlag = 0
        EsMinix = 0
        EsMiniy = 0
        Seekflag = False

        ShokikaFlag = True
    End Sub
    ''' <summary>
    ''' Runs the copy step at once, without a separate base-point click, then resets the shared edit
    ''' state.
    ''' </summary>
    Sub KaniCopy(ByRef X As Single, ByRef Y As Single)
        Call Edit_Exe(X, Y)
        EditMode = ""
        Call Shokika1()
        ShokikaFlag = True
    End Sub
    Sub ParamSet()
        Call DataEdit.ParamSet()
    End Sub
    Sub SeekBox_draw(ByRef X As Single, ByRef Y As Single)

    End Sub
    ''' <summary>
    ''' A first click (EditMode not "K") only records the base point and shows the copy or move
    ''' prompt. A click in mode "K" carries out the chosen action.
    ''' </summary>
    Sub Edit_point1(ByRef DownX As Single, ByRef DownY As Single, ByRef Shift As Short)
        'マウスのポイント1クリック時
        EDrawObj.FormSaveCheck = True
        If (EditMode = "K") Then

            '実座標ではなく基点システムで行う
            If (CopyMode) Then
                ' The Y value is flipped from top-down pixels into bottom-up millimetres: with a
                ' client height of 200 mm, DownY = 50 becomes 150.
                Call Edit_Exe(DownX, VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - DownY)
            Else
                Call EditMove_Exe(DownX, VB6Compatibility.FromPixelsY(EDrawObj.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters) - DownY)
            End If

        Else
            If (CopyMode) Then
                Call DataEdit.CopyBaseKiten(DownX, DownY, My.Resources.str1001)
            Else
                Call DataEdit.CopyBaseKiten(DownX, DownY, My.Resources.str1013)
            End If
        End If

    End Sub
    Sub Edit_point2(ByRef DownX As Single, ByRef DownY As Single)

    End Sub
    Sub Drag_Draw(ByRef X As Single, ByRef Y As Single, ByRef Shift As Short)
        Call DataEdit.Drag_Draw(X, Y, Shift)
    End Sub
    Public Property EditType() As Short
        Get
            EditType = DataEdit.EditType
        End Get
        Set(ByVal Value As Short)
            DataEdit.EditType = Value
        End Set
    End Property
    Sub Ch_Group()
        Call DataEdit.Ch_Group()
    End Sub
    Sub Catch_Shokika()
        Call DataEdit.Catch_Shokika()
    End Sub
    ''' <summary>
    ''' Creates a link copy of each selected group, shifted by the click offset, and draws it. Any
    ''' failure or runtime error jumps to zz, which shows the message and rolls back to the
    ''' snapshot.
    ''' </summary>
    Sub Edit_Exe(ByRef X As Single, ByRef Y As Single)

        Dim overVol As Boolean
        Dim overCnt As Boolean

        On Error GoTo zz
        ' The call must return True with overCnt False for work to go on. If overCnt is True,
        ' overVol decides between the str1333 and str1080 messages, and a False return always
        ' shows str1333. Both checks abort before any change is made.
        If MemoryDataEdit.CheckDataMemorySizeOver(System.Runtime.InteropServices.Marshal.SizeOf(GetType(M_GroupData)), overVol, overCnt) Then
            If (overCnt) Then
                If (overVol) Then
                    MsgBox(My.Resources.str1333)
                Else
                    MsgBox(My.Resources.str1080)
                End If
                Exit Sub
            End If
        Else
            MsgBox(My.Resources.str1333)
            Exit Sub
        End If
        ' Same decision as above, this time for adding one group to the group count.
        If MemoryDataEdit.CheckGroupCountOver(1, overVol, overCnt) Then
            If (overCnt) Then
                If (overVol) Then
                    MsgBox(My.Resources.str1333)
                Else
                    MsgBox(My.Resources.str1080)
                End If
                Exit Sub
            End If
        Else
            MsgBox(My.Resources.str1333)
            Exit Sub
        End If
        Dim Grdt As M_GroupData
        Dim Grdta As M_GroupData
        Dim Mindt As M_MinData
        Dim Mindta As M_MinData
        Dim Eledt As DataElement
        Dim Membp As IntPtr
        Dim Membuff1 As IntPtr
        Dim MDp As IntPtr
        Dim GBp As IntPtr
        Dim mimbp As IntPtr
        Dim mimbuff1 As IntPtr
        Dim i As Integer
        Dim ln As Integer
        Dim lSeekCount As Integer
        Dim lSeekCountgroup As Integer
        Dim wkcount As Integer
        Dim wkcounta As Integer
        Dim wkptr As IntPtr
        Dim wkptra As IntPtr
        Dim Eptr As IntPtr
        Dim ptr1 As IntPtr
        Dim ptr2 As IntPtr
        Dim ptr3 As IntPtr
        Dim ptra As IntPtr
        Dim Err As Short

        UndoLayerFlag = False  'レイヤー状態をundoしない

        Err = 2
        ' Snapshot taken after the capacity checks pass and before any group is created, so that
        ' UndoOnly under zz can restore it.
        Call UndoSet(Err)

        '基点システムではなく実座標で行う
        HoseiX = (X - jele3(0).WK_HL - jele3(Eizumenid).Kitenx) * SsRitu
        HoseiY = (Y - jele3(0).WK_VR - jele3(Eizumenid).Kiteny) * SsRitu
        If EShift = 1 Or EShift = 3 Then
            If (Math.Abs(HoseiX) < Math.Abs(HoseiY)) Then
                HoseiX = 0
            Else
                HoseiY = 0
            End If
        End If

        lSeekCountgroup = SeekCountGroup
        For i = 1 To lSeekCountgroup
            GBp = SeekCatchGroup(i)
            If (GBp.Equals(IntPtr.Zero)) Then
                Continue For
            End If

            ' GroupPtrLinkCopy returns the new group through Membp, and the new group is drawn
            ' right away. A False return stops the loop, leaving earlier copies for the undo to
            ' remove.
            If (MemoryDataEdit.GroupPtrLinkCopy(GBp, HoseiX, HoseiY, Membp) = False) Then
                GoTo zz
            End If
            DataEdit.DrawTargetGroup(Membp, Eizumenid)
        Next i
        ' Ends the selection after a successful copy.
        Seekflag = False
        Exit Sub

zz:
        ' dataMaxCountOverErr tells a count limit (str1080) apart from other failures (str1333).
        If (MemoryDataEdit.dataMaxCountOverErr) Then
            MsgBox(My.Resources.str1080)
        Else
            MsgBox(My.Resources.str1333)
        End If
        Err = 2
        Call UndoOnly(Err)
    End Sub

    ''' <summary>
    ''' Turns link copies into ordinary groups with their own data. It returns True on success and
    ''' False after a failed capacity check or any error.
    ''' </summary>
    Public Function LinkCopyUnLink() As Boolean
        Dim Membuff1 As IntPtr
        Dim MDp As IntPtr
        Dim mimbp As IntPtr
        Dim mimbuff1 As IntPtr
        Dim i As Integer
        Dim lngr As Integer
        Dim ln As Integer
        Dim hoseix As Single
        Dim hoseiy As Single
        Dim lSeekCount As Integer
        Dim lSeekCountgroup As Integer
        Dim wkcount As Integer
        Dim wkcounta As Integer
        Dim wkptr As IntPtr
        Dim wkptra As IntPtr
        Dim Mindt As M_MinData
        Dim Mindta As M_MinData
        Dim Eledt As DataElement
        Dim memp As IntPtr
        Dim Grdt As M_GroupData
        Dim Grdta As M_GroupData
        Dim Eledta As DataElement
        Dim Eptr As IntPtr
        Dim ptr1 As IntPtr
        Dim ptr2 As IntPtr
        Dim ptr3 As IntPtr
        Dim ptra As IntPtr
        Dim EG As IntPtr

        Dim GBp As IntPtr
        Dim mimcount As Integer
        Dim elecount As Integer
        Dim lSeekCntSum As Integer
        Dim eSeekCntSum As Integer
        Dim ofsetx As Single
        Dim ofsety As Single
        Dim worklist As List(Of Short)
        Dim AddGid As Short
        Dim pGroup As IntPtr
        Dim outGroup As Integer
        Dim IP As IntPtr
        Dim IPScan As IntPtr
        Dim lGrpScan As IntPtr
        Dim lmimbuff1 As M_MinData
        Dim leleBuff As DataElement
        Dim IEP As IntPtr
        Dim eleBuff As DataElement
        Dim outEle As IntPtr
        Dim lErrorNo As Short

        LinkCopyUnLink = False

        worklist = New List(Of Short)
        On Error GoTo Err_1

        ' Gather each distinct source group ID from the selection. A source adds its own ID, a
        ' copy adds its source's ID, and plain groups (ID 0) are skipped, so selecting a source
        ' together with its copy adds that ID once.
        worklist.Clear()
        For i = 1 To SeekCountGroup
            GBp = SeekCatchGroup(i)
            If (GBp.Equals(IntPtr.Zero)) Then
                Continue For
            End If

            GetGroup2(Grdt, GBp)
            If (Grdt.LinkCopyCount <> 0) Then
                AddGid = Grdt.uiGroupID
            Else
                AddGid = Grdt.LinkCopySourceGroupID
            End If
            If (AddGid = 0) Then
                Continue For
            End If
            If (worklist.Contains(AddGid)) Then
                Continue For
            End If
            worklist.Add(AddGid)
        Next i

        ' Work out the data needed up front. For example, a source with 3 mins holding 10 elements
        ' in all and 2 copies needs 6 new mins and 20 new elements.
        lSeekCntSum = 0
        eSeekCntSum = 0
        For ln = 0 To worklist.Count - 1
            pGroup = MemoryDataEdit.getGroupPtrFromGroupID(worklist(ln))
            If (pGroup.Equals(IntPtr.Zero)) Then
                Continue For
            End If
            GetGroup2(Grdt, pGroup)
            mimcount = Grdt.uiCount
            wkptr = Grdt.Lpstart
            elecount = 0
            For i = 1 To Grdt.uiCount
                If (wkptr.Equals(IntPtr.Zero)) Then
                    Exit For
                End If
                GetMim2(Mindt, wkptr)
                elecount = elecount + Mindt.uiCount
                wkptr = Mindt.Lpafter
            Next i
            lSeekCntSum = lSeekCntSum + (mimcount * Grdt.LinkCopyCount)
            eSeekCntSum = eSeekCntSum + (elecount * Grdt.LinkCopyCount)
        Next ln
        Dim memorysize As Integer
        memorysize = lSeekCntSum * Runtime.InteropServices.Marshal.SizeOf(GetType(M_MinData)) + eSeekCntSum * Runtime.InteropServices.Marshal.SizeOf(GetType(DataElement))
        Dim overVol As Boolean
        Dim overCnt As Boolean
        ' Same pass/fail rules as in Edit_Exe. On a count overflow the drawing is refreshed with
        ' DrawDataSet before returning False.
        If MemoryDataEdit.CheckDataMemorySizeOver(memorysize, overVol, overCnt) Then
            If (overCnt) Then
                If (overVol) Then
                    MsgBox(My.Resources.str1333) '2014/02/12データメモリオーバー(容量を超えている)
                Else
                    MsgBox(My.Resources.str1080)
                End If
                DrawDataSet()
                Exit Function

            End If
        Else
            MsgBox(My.Resources.str1333)
            Exit Function
        End If

        For ln = 0 To worklist.Count - 1
            outGroup = 0
            AddGid = worklist(ln)
            pGroup = MemoryDataEdit.getGroupPtrFromGroupID(AddGid)
            If (pGroup.Equals(IntPtr.Zero)) Then
                Continue For
            End If
            GetGroup2(Grdt, pGroup)
            ' Scan the layer's group chain for this source's copies, stopping after LinkCopyCount
            ' matches, at a null link or after Gid + 1 steps.
            IP = Etmemory(Eizumenid).Sog
            For i = 0 To Etmemory(Eizumenid).Gid
                If ((Grdt.LinkCopyCount > outGroup) = False) Then
                    Exit For
                End If
                If (IP.Equals(IntPtr.Zero)) Then
                    Exit For
                End If
                GetGroup2(Grdta, IP)
                If (AddGid = Grdta.LinkCopySourceGroupID) Then
                    ' The copy's offset is saved and its header cleared (no mins, no offset, no
                    ' link fields) before the source data is copied into it. Lpafter is left as it
                    ' is, so the scan can still move on from Grdta.
                    ofsetx = Grdta.OfsetX
                    ofsety = Grdta.OfsetY
                    Grdta.uiCount = 0
                    Grdta.OfsetX = 0
                    Grdta.OfsetY = 0
                    Grdta.Lpstart = IntPtr.Zero
                    Grdta.LinkCopyCount = 0
                    Grdta.LinkCopySourceGroupID = 0
                    SetGroupWrapper(IP, Grdta)

                    ' Each source min becomes a new min owned by the copy's group ID on the same
                    ' layer, and each of its elements is then added to that new min through mimbp.
                    lGrpScan = Grdt.Lpstart
                    For lngr = 1 To Grdt.uiCount
                        If (lGrpScan.Equals(IntPtr.Zero)) Then
                            Exit For
                        End If

                        GetMim2(Mindt, lGrpScan)

                        lmimbuff1.Initialize()
                        lmimbuff1.Initialize()

                        lmimbuff1.uiGroupID = Grdta.uiGroupID
                        lmimbuff1.uiLayerID = Mindt.uiLayerID
                        lmimbuff1.uiCount = 0
                        If (MemoryDataEdit.SetNewMimData(mimbp, lmimbuff1) = False) Then
                            GoTo Err_1
                        End If

                        IEP = Mindt.Lpstart
                        For wkcount = 1 To Mindt.uiCount
                            If (IEP.Equals(IntPtr.Zero)) Then
                                Exit For
                            End If

                            GetEle2(leleBuff, IEP)

                            eleBuff.Initialize()

                            eleBuff.uiType = leleBuff.uiType
                            ' Types 3, 4 and 7 shift only X1/Y1 and copy X2/Y2 unchanged. Every
                            ' other type shifts both points, e.g. an offset of (10, -5) turns a
                            ' line (0,0)-(20,0) into (10,-5)-(20,-5).
                            If (eleBuff.uiType = 3) Then
                                eleBuff.X1 = leleBuff.X1 + ofsetx
                                eleBuff.Y1 = leleBuff.Y1 + ofsety
                                eleBuff.X2 = leleBuff.X2
                                eleBuff.Y2 = leleBuff.Y2
                            ElseIf (eleBuff.uiType = 4) Then
                                eleBuff.X1 = leleBuff.X1 + ofsetx
                                eleBuff.Y1 = leleBuff.Y1 + ofsety
                                eleBuff.X2 = leleBuff.X2
                                eleBuff.Y2 = leleBuff.Y2
                            ElseIf (eleBuff.uiType = 7) Then
                                eleBuff.X1 = leleBuff.X1 + ofsetx
                                eleBuff.Y1 = leleBuff.Y1 + ofsety
                                eleBuff.X2 = leleBuff.X2
                                eleBuff.Y2 = leleBuff.Y2
                            Else
                                eleBuff.X1 = leleBuff.X1 + ofsetx
                                eleBuff.Y1 = leleBuff.Y1 + ofsety
                                eleBuff.X2 = leleBuff.X2 + ofsetx
                                eleBuff.Y2 = leleBuff.Y2 + ofsety
                            End If

                            eleBuff.angle = leleBuff.angle
                            eleBuff.Uiflag = leleBuff.Uiflag
                            eleBuff.UiVCut = leleBuff.UiVCut
                            eleBuff.TextValue = leleBuff.TextValue
                            eleBuff.TextIndex = leleBuff.TextIndex
                            eleBuff.TextAlign = leleBuff.TextAlign
                            eleBuff.TextAlign_X = leleBuff.TextAlign_X
                            eleBuff.TextAlign_Y = leleBuff.TextAlign_Y

                            If (MemoryDataEdit.SetNewElementData(mimbp, outEle, eleBuff) = False) Then
                                GoTo Err_1
                            End If
                            ' Advance through the source element chain, not the new one.
                            IEP = leleBuff.Lpafter
                        Next wkcount
                        lGrpScan = Mindt.Lpafter
                    Next lngr
                    ' The copy now holds its own moved data, so its bounding box is rebuilt from
                    ' that data.
                    MemoryDataEdit.reSetGroupBoundingBox(IP)
                    outGroup = outGroup + 1
                End If
                IP = Grdta.Lpafter
            Next i

            ' Once its copies are detached, the source no longer counts any link copies.
            Grdt.LinkCopyCount = 0
            SetGroupWrapper(pGroup, Grdt)
        Next ln

        '選択終了
        Seekflag = False

        LinkCopyUnLink = True
        Exit Function

Err_1:
        ' Same messages as in Edit_Exe, followed by a rollback through UndoOnly with code 2.
        If (MemoryDataEdit.dataMaxCountOverErr) Then
            MsgBox(My.Resources.str1080)
        Else
            MsgBox(My.Resources.str1333)
        End If
        lErrorNo = 2
        Call UndoOnly(lErrorNo)

        Exit Function
    End Function

End Class

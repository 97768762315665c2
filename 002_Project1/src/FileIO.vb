Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

<Assembly: System.Runtime.CompilerServices.InternalsVisibleTo("Project1.Tests")>

''' <summary>
''' The drawing-memory engine that the program declared as fileio.dll. It works on one drawing's
''' 16 MiB block through debug_m's Get*/Set* accessors: elements, contours (M_MinData), groups and
''' layers are records written at Noa and joined by their links.
''' </summary>
Partial Module debug_m
    ''' <summary>
    ''' Element type codes as uiType holds them. The code here also handles type 3 (circle: centre
    ''' X1/Y1, radius in angle), type 4 (ellipse: centre X1/Y1, semi-axes X2/Y2, turn in angle
    ''' degrees), type 5 (joined like lines) and text 7 from DataType.
    ''' </summary>
    Public Const ElementLine As Short = 1
    Public Const ElementArc As Short = 2
    Public Const ElementSpline As Short = 6
    Public E_Groupdata2 As M_GroupData

    ''' <summary>
    ''' Public entry points that hand a record straight to the Set*Wrapper accessors, with the
    ''' target address first.
    ''' </summary>
    Public Sub SetMim2(ByVal ads As IntPtr, ByVal Source As M_MinData)
        SetMimWrapper(ads, Source)
    End Sub
    Public Sub SetEle2(ByVal ads As IntPtr, ByVal Source As DataElement)
        SetElementWrapper(ads, Source)
    End Sub
    Public Sub SetGroup2(ByVal ads As IntPtr, ByVal Source As M_GroupData)
        SetGroupWrapper(ads, Source)
    End Sub

    '------------------------------------------------------------------ record helpers
    Friend ReadOnly SzEle As Integer = Marshal.SizeOf(GetType(DataElement))
    ''' <summary>
    ''' Marshalled sizes of the four record kinds: the byte step MemTake takes for each new record,
    ''' and the stride of the scratch array in GroupSort.
    ''' </summary>
    Friend ReadOnly SzMim As Integer = Marshal.SizeOf(GetType(M_MinData))
    Friend ReadOnly SzGrp As Integer = Marshal.SizeOf(GetType(M_GroupData))
    Friend ReadOnly SzLay As Integer = Marshal.SizeOf(GetType(M_Layer))

    ''' <summary>
    ''' Adds a byte offset using 64-bit arithmetic, so it works for either pointer size.
    ''' </summary>
    Friend Function MemAt(ByVal p As IntPtr, ByVal n As Long) As IntPtr
        Return New IntPtr(p.ToInt64 + n)
    End Function
    ''' <summary>
    ''' Initialize comes first so the structure's array fields exist before GetEle2 fills it from
    ''' memory; RdMim and RdGrp do the same.
    ''' </summary>
    Friend Function RdEle(ByVal p As IntPtr) As DataElement
        Dim e As DataElement
        e.Initialize()
        GetEle2(e, p)
        Return e
    End Function
    Friend Function RdMim(ByVal p As IntPtr) As M_MinData
        Dim m As M_MinData
        m.Initialize()
        GetMim2(m, p)
        Return m
    End Function
    Friend Function RdGrp(ByVal p As IntPtr) As M_GroupData
        Dim g As M_GroupData
        g.Initialize()
        GetGroup2(g, p)
        Return g
    End Function
    Friend Function RdLay(ByVal p As IntPtr) As M_Layer
        Dim l As M_Layer
        GetLayerWrapper(l, p)
        Return l
    End Function
    ''' <summary>
    ''' A structure whose Reserve array was never set up is given one by Initialize before the
    ''' marshalled write; WrMim and WrGrp keep the same rule.
    ''' </summary>
    Friend Sub WrEle(ByVal p As IntPtr, ByVal e As DataElement)
        If e.Reserve Is Nothing Then e.Initialize()
        SetElementWrapper(p, e)
    End Sub
    Friend Sub WrMim(ByVal p As IntPtr, ByVal m As M_MinData)
        If m.Reserve Is Nothing Then m.Initialize()
        SetMimWrapper(p, m)
    End Sub
    Friend Sub WrGrp(ByVal p As IntPtr, ByVal g As M_GroupData)
        If g.Reserve Is Nothing Then g.Initialize()
        SetGroupWrapper(p, g)
    End Sub

    ''' <summary>Takes size bytes at Noa; zero when the block is full.</summary>
    Friend Function MemTake(ByRef tbl As Memorytable, ByVal size As Integer) As IntPtr
        ' A bump allocator: records are only ever added at Noa and never freed one by one, and
        ' only Garbage packs the block again. Example: with Noa 100 bytes past Som, Bom 130 past
        ' and size 40, 140 > 130, so zero comes back and Noa does not move.
        If tbl.Noa = IntPtr.Zero OrElse tbl.Noa.ToInt64 + size > tbl.Bom.ToInt64 Then Return IntPtr.Zero
        Dim p As IntPtr = tbl.Noa
        tbl.Noa = MemAt(p, size)
        Return p
    End Function

    ''' <summary>The contour records of a group, in chain order (uiCount of them at most).</summary>
    Friend Function GroupMims(ByVal g As M_GroupData) As List(Of IntPtr)
        ' Walks Lpafter from Lpstart for at most uiCount steps, so a chain that loops still ends.
        ' A zero link ends it early, and a deleted group (uiCount -1) gives an empty list.
        ' MimElements and LayerMims follow the same rule.
        Dim list As New List(Of IntPtr)
        Dim p As IntPtr = g.Lpstart
        For i As Integer = 1 To g.uiCount
            If p = IntPtr.Zero Then Exit For
            list.Add(p)
            p = RdMim(p).Lpafter
        Next
        Return list
    End Function
    Friend Function MimElements(ByVal m As M_MinData) As List(Of IntPtr)
        Dim list As New List(Of IntPtr)
        Dim p As IntPtr = m.Lpstart
        For i As Integer = 1 To m.uiCount
            If p = IntPtr.Zero Then Exit For
            list.Add(p)
            p = RdEle(p).Lpafter
        Next
        Return list
    End Function
    ''' <summary>Live groups from Sog (deleted ones, uiCount -1, are left out).</summary>
    Friend Function AllGroups(ByRef tbl As Memorytable) As List(Of IntPtr)
        Dim list As New List(Of IntPtr)
        Dim p As IntPtr = tbl.Sog
        ' The set of visited addresses stops the walk when a link leads back to a group already
        ' seen.
        Dim seen As New HashSet(Of Long)
        Do While p <> IntPtr.Zero AndAlso seen.Add(p.ToInt64)
            Dim g As M_GroupData = RdGrp(p)
            If g.uiCount <> -1 Then list.Add(p)
            p = g.Lpafter
        Loop
        Return list
    End Function
    Friend Function FindGroup(ByRef tbl As Memorytable, ByVal groupId As Short) As IntPtr
        For Each p As IntPtr In AllGroups(tbl)
            Dim g As M_GroupData = RdGrp(p)
            ' Link copies (LinkCopySourceGroupID not 0) point into another group's contours, so
            ' only the group that owns the contours is found by id.
            If g.uiGroupID = groupId AndAlso g.LinkCopySourceGroupID = 0 Then Return p
        Next
        Return IntPtr.Zero
    End Function
    ''' <summary>The live group whose chain holds the contour.</summary>
    Friend Function GroupOfMim(ByRef tbl As Memorytable, ByVal mimPtr As IntPtr) As IntPtr
        Dim m As M_MinData = RdMim(mimPtr)
        Dim first As IntPtr = FindGroup(tbl, m.uiGroupID)
        If first <> IntPtr.Zero Then
            ' The cheap tests come first: the contour starts the chain of the group with its id,
            ' or its predecessor links to it and has the same id. Next, that group's chain is
            ' walked. Last, every owning group is searched, which finds a contour whose id no
            ' longer matches its group.
            If RdGrp(first).Lpstart = mimPtr OrElse (m.LpBefore <> IntPtr.Zero AndAlso RdMim(m.LpBefore).Lpafter = mimPtr AndAlso RdMim(m.LpBefore).uiGroupID = m.uiGroupID) Then Return first
            If GroupMims(RdGrp(first)).Contains(mimPtr) Then Return first
        End If
        For Each p As IntPtr In AllGroups(tbl)
            Dim g As M_GroupData = RdGrp(p)
            If g.LinkCopySourceGroupID = 0 AndAlso GroupMims(g).Contains(mimPtr) Then Return p
        Next
        Return IntPtr.Zero
    End Function

    ''' <summary>Appends a new group record at Bog.</summary>
    Friend Function NewGroupRecord(ByRef tbl As Memorytable, ByVal g As M_GroupData) As IntPtr
        Dim p As IntPtr = MemTake(tbl, SzGrp)
        ' Zero when the block is full; nothing is linked then.
        If p = IntPtr.Zero Then Return p
        ' The record is written with its back link before the old last group is pointed at it;
        ' when the chain is empty it also becomes Sog.
        g.LpBefore = tbl.Bog
        g.Lpafter = IntPtr.Zero
        WrGrp(p, g)
        If tbl.Bog <> IntPtr.Zero Then
            Dim last As M_GroupData = RdGrp(tbl.Bog)
            last.Lpafter = p
            WrGrp(tbl.Bog, last)
        Else
            tbl.Sog = p
        End If
        tbl.Bog = p
        ' Gid holds the highest group id that any appended record has had.
        If g.uiGroupID > tbl.Gid Then tbl.Gid = g.uiGroupID
        Return p
    End Function

    ''' <summary>Puts a contour at the end of a group's chain.</summary>
    Friend Sub LinkMimToGroup(ByVal groupPtr As IntPtr, ByVal mimPtr As IntPtr)
        ' Finds the tail by walking the whole chain; SortData keeps its own tails so it does not
        ' do this for every contour.
        Dim members As List(Of IntPtr) = GroupMims(RdGrp(groupPtr))
        AppendMim(groupPtr, If(members.Count = 0, IntPtr.Zero, members(members.Count - 1)), mimPtr)
    End Sub
    ''' <summary>Puts a contour after lastPtr, the group's last contour (zero for an empty group).</summary>
    Friend Sub AppendMim(ByVal groupPtr As IntPtr, ByVal lastPtr As IntPtr, ByVal mimPtr As IntPtr)
        Dim g As M_GroupData = RdGrp(groupPtr)
        Dim m As M_MinData = RdMim(mimPtr)
        m.Lpafter = IntPtr.Zero
        m.LpBefore = lastPtr
        ' Only the contour's group id is set here; its elements keep their ids until
        ' SetMimGroupId.
        m.uiGroupID = g.uiGroupID
        WrMim(mimPtr, m)
        ' A zero lastPtr makes this contour the whole chain and resets uiCount to 1, so lastPtr
        ' must really be the tail. Max(0, …) lets a count of -1 start again: -1 gives 1, and 3
        ' gives 4.
        If lastPtr = IntPtr.Zero Then
            g.Lpstart = mimPtr
            g.uiCount = 1
        Else
            Dim last As M_MinData = RdMim(lastPtr)
            last.Lpafter = mimPtr
            WrMim(lastPtr, last)
            g.uiCount = CShort(Math.Max(0, CInt(g.uiCount)) + 1)
        End If
        WrGrp(groupPtr, g)
    End Sub

    ''' <summary>Takes a contour out of a group's chain. Returns False when it is not there.</summary>
    Friend Function UnlinkMimFromGroup(ByVal groupPtr As IntPtr, ByVal mimPtr As IntPtr) As Boolean
        Dim g As M_GroupData = RdGrp(groupPtr)
        Dim m As M_MinData = RdMim(mimPtr)
        Dim prevPtr As IntPtr = IntPtr.Zero
        Dim nextPtr As IntPtr = m.Lpafter
        Dim count As Integer = g.uiCount
        ' The first contour has no predecessor, so prev stays zero and next is its own Lpafter.
        If g.Lpstart <> mimPtr Then
            ' The links are followed when they agree; otherwise the chain is walked.
            prevPtr = m.LpBefore
            If prevPtr = IntPtr.Zero OrElse RdMim(prevPtr).Lpafter <> mimPtr Then
                ' When the walk is used, prev, next and count come from the walked list; a contour
                ' not found there makes the call return False with nothing written.
                Dim members As List(Of IntPtr) = GroupMims(g)
                Dim k As Integer = members.IndexOf(mimPtr)
                If k < 0 Then Return False
                prevPtr = If(k > 0, members(k - 1), IntPtr.Zero)
                nextPtr = If(k + 1 < members.Count, members(k + 1), IntPtr.Zero)
                count = members.Count
            End If
        End If
        ' A group of one contour is left with no start, whatever its Lpafter says.
        If count <= 1 Then nextPtr = IntPtr.Zero
        If prevPtr = IntPtr.Zero Then
            g.Lpstart = nextPtr
        Else
            Dim prev As M_MinData = RdMim(prevPtr)
            prev.Lpafter = nextPtr
            WrMim(prevPtr, prev)
        End If
        If nextPtr <> IntPtr.Zero Then
            Dim nx As M_MinData = RdMim(nextPtr)
            nx.LpBefore = prevPtr
            WrMim(nextPtr, nx)
        End If
        ' Example: with a chain of three and the middle one removed, prev's Lpafter and next's
        ' LpBefore now meet, and uiCount goes from 3 to 2.
        g.uiCount = CShort(Math.Max(0, count - 1))
        WrGrp(groupPtr, g)
        ' The contour is read afresh after its neighbours are written and left with no group
        ' links; its elements and layer links are untouched.
        m = RdMim(mimPtr)
        m.LpBefore = IntPtr.Zero
        m.Lpafter = IntPtr.Zero
        WrMim(mimPtr, m)
        Return True
    End Function

    ''' <summary>
    ''' First_M_set starts a block afresh without clearing Sol and Bol, so a layer list that does not
    ''' lie in the used part of this block is left over from an earlier block and is dropped.
    ''' </summary>
    Private Sub DropStaleLayers(ByRef tbl As Memorytable)
        ' Example: with Som 1000, Noa 5000 and Sol 200, Sol lies outside 1000..4999, so both list
        ' ends and LayerCnt are cleared. This test runs on every FindLayer.
        Dim lo As Long = tbl.Som.ToInt64, hi As Long = tbl.Noa.ToInt64
        If (tbl.Sol <> IntPtr.Zero AndAlso (tbl.Sol.ToInt64 < lo OrElse tbl.Sol.ToInt64 >= hi)) OrElse
           (tbl.Bol <> IntPtr.Zero AndAlso (tbl.Bol.ToInt64 < lo OrElse tbl.Bol.ToInt64 >= hi)) Then
            tbl.Sol = IntPtr.Zero
            tbl.Bol = IntPtr.Zero
            tbl.LayerCnt = 0
        End If
    End Sub
    Friend Function FindLayer(ByRef tbl As Memorytable, ByVal layerId As Short) As IntPtr
        DropStaleLayers(tbl)
        Dim p As IntPtr = tbl.Sol
        Dim seen As New HashSet(Of Long)
        ' A linear search by id from Sol along lpNext, with a visited set against loops; the first
        ' node with the id wins.
        Do While p <> IntPtr.Zero AndAlso seen.Add(p.ToInt64)
            Dim l As M_Layer = RdLay(p)
            If l.layerID = layerId Then Return p
            p = l.lpNext
        Loop
        Return IntPtr.Zero
    End Function
    Friend Function FindOrNewLayer(ByRef tbl As Memorytable, ByVal layerId As Short) As IntPtr
        Dim p As IntPtr = FindLayer(tbl, layerId)
        If p <> IntPtr.Zero Then Return p
        ' A new node goes at Bol with its back link, and LayerCnt counts it; a full block gives
        ' zero and leaves the list unchanged.
        p = MemTake(tbl, SzLay)
        If p = IntPtr.Zero Then Return p
        Dim l As M_Layer
        l.Initialize()
        l.layerID = layerId
        l.lpPrev = tbl.Bol
        SetLayerWrapper(p, l)
        If tbl.Bol <> IntPtr.Zero Then
            Dim last As M_Layer = RdLay(tbl.Bol)
            last.lpNext = p
            SetLayerWrapper(tbl.Bol, last)
        Else
            tbl.Sol = p
        End If
        tbl.Bol = p
        tbl.LayerCnt = CShort(tbl.LayerCnt + 1)
        Return p
    End Function
    Friend Function LayerMims(ByVal l As M_Layer) As List(Of IntPtr)
        Dim list As New List(Of IntPtr)
        Dim p As IntPtr = l.lpStart
        For i As Integer = 1 To l.dataCount
            If p = IntPtr.Zero Then Exit For
            list.Add(p)
            p = RdMim(p).lpLayerNext
        Next
        Return list
    End Function
    ''' <summary>Puts a contour at the end of its layer's list; returns the new count (0: no layer).</summary>
    Friend Function LinkMimToLayer(ByRef tbl As Memorytable, ByVal mimPtr As IntPtr, ByVal create As Boolean) As Integer
        Dim m As M_MinData = RdMim(mimPtr)
        ' A negative layer id means the contour is on no layer list, and 0 comes back.
        If m.uiLayerID < 0 Then Return 0
        ' With create False, a missing layer is not made and 0 comes back.
        Dim lp As IntPtr = If(create, FindOrNewLayer(tbl, m.uiLayerID), FindLayer(tbl, m.uiLayerID))
        If lp = IntPtr.Zero Then Return 0
        Dim members As List(Of IntPtr) = LayerMims(RdLay(lp))
        Return AppendMimToLayer(lp, If(members.Count = 0, IntPtr.Zero, members(members.Count - 1)), mimPtr)
    End Function
    ''' <summary>Puts a contour after lastPtr, the layer's last contour (zero for an empty layer).</summary>
    Friend Function AppendMimToLayer(ByVal lp As IntPtr, ByVal lastPtr As IntPtr, ByVal mimPtr As IntPtr) As Integer
        Dim l As M_Layer = RdLay(lp)
        Dim m As M_MinData = RdMim(mimPtr)
        ' The tail is the caller's to give, as in AppendMim: a zero lastPtr restarts the list at
        ' this contour with a count of 1.
        m.lpLayerNext = IntPtr.Zero
        m.lpLayerPrev = lastPtr
        WrMim(mimPtr, m)
        If lastPtr = IntPtr.Zero Then
            l.lpStart = mimPtr
            l.dataCount = 1
        Else
            Dim last As M_MinData = RdMim(lastPtr)
            last.lpLayerNext = mimPtr
            WrMim(lastPtr, last)
            l.dataCount += 1
        End If
        SetLayerWrapper(lp, l)
        Return l.dataCount
    End Function
    ''' <summary>Takes a contour off its layer's list, if it is on one.</summary>
    Friend Sub UnlinkMimFromLayer(ByRef tbl As Memorytable, ByVal mimPtr As IntPtr)
        Dim m As M_MinData = RdMim(mimPtr)
        If m.uiLayerID < 0 Then Return
        Dim lp As IntPtr = FindLayer(tbl, m.uiLayerID)
        If lp = IntPtr.Zero Then Return
        Dim l As M_Layer = RdLay(lp)
        Dim prevPtr As IntPtr = m.lpLayerPrev
        Dim nextPtr As IntPtr = m.lpLayerNext
        Dim count As Integer = l.dataCount
        ' The links are followed when they agree; otherwise the list is walked.
        If Not ((prevPtr = IntPtr.Zero AndAlso l.lpStart = mimPtr) OrElse (prevPtr <> IntPtr.Zero AndAlso RdMim(prevPtr).lpLayerNext = mimPtr)) Then
            ' The list is walked only when neither test holds; a contour not found on the list
            ' leaves everything as it was.
            Dim members As List(Of IntPtr) = LayerMims(l)
            Dim k As Integer = members.IndexOf(mimPtr)
            If k < 0 Then Return
            prevPtr = If(k > 0, members(k - 1), IntPtr.Zero)
            nextPtr = If(k + 1 < members.Count, members(k + 1), IntPtr.Zero)
            count = members.Count
        End If
        ' Removing the head moves lpStart on; otherwise the previous contour now skips over this
        ' one.
        If prevPtr = IntPtr.Zero Then
            l.lpStart = nextPtr
        Else
            Dim pv As M_MinData = RdMim(prevPtr)
            pv.lpLayerNext = nextPtr
            WrMim(prevPtr, pv)
        End If
        If nextPtr <> IntPtr.Zero Then
            Dim nx As M_MinData = RdMim(nextPtr)
            nx.lpLayerPrev = prevPtr
            WrMim(nextPtr, nx)
        End If
        ' Max keeps the count at zero or above.
        l.dataCount = Math.Max(0, count - 1)
        SetLayerWrapper(lp, l)
        ' Only the contour's layer links are cleared; uiLayerID stays, so LinkMimToLayer can put
        ' it back on its list.
        m = RdMim(mimPtr)
        m.lpLayerNext = IntPtr.Zero
        m.lpLayerPrev = IntPtr.Zero
        WrMim(mimPtr, m)
    End Sub

    ''' <summary>Inserts an element record after prev in the element chain (after Boe when prev is zero).</summary>
    Friend Function NewElementAfter(ByRef tbl As Memorytable, ByVal prevPtr As IntPtr, ByVal e As DataElement) As IntPtr
        Dim p As IntPtr = MemTake(tbl, SzEle)
        If p = IntPtr.Zero Then Return p
        ' With prev zero the element goes after Boe; if Boe is also zero, it becomes the whole
        ' chain through Sof.
        If prevPtr = IntPtr.Zero Then prevPtr = tbl.Boe
        e.LpBefore = prevPtr
        e.Lpafter = IntPtr.Zero
        If prevPtr <> IntPtr.Zero Then
            Dim pv As DataElement = RdEle(prevPtr)
            ' Inserting in the middle: the new record takes prev's old next, prev points at it,
            ' and that next points back at it.
            e.Lpafter = pv.Lpafter
            pv.Lpafter = p
            WrEle(prevPtr, pv)
            If e.Lpafter <> IntPtr.Zero Then
                Dim nx As DataElement = RdEle(e.Lpafter)
                nx.LpBefore = p
                WrEle(e.Lpafter, nx)
            End If
        Else
            tbl.Sof = p
        End If
        ' Boe moves only when the new record is the last one.
        If tbl.Boe = IntPtr.Zero OrElse prevPtr = tbl.Boe Then tbl.Boe = p
        WrEle(p, e)
        Return p
    End Function

    '------------------------------------------------------------------ geometry
    Private Function EmptyRect() As FloatRect
        Dim r As FloatRect
        ' An inverted box: left and bottom start at the largest Single, right and top at the
        ' smallest. The first AddPoint then sets all four sides, and IsEmptyRect can test left >
        ' right. Top is the larger Y.
        r.rectLeft = Single.MaxValue : r.rectRight = Single.MinValue
        r.Bottom = Single.MaxValue : r.Top = Single.MinValue
        Return r
    End Function
    Private Sub AddPoint(ByRef r As FloatRect, ByVal x As Double, ByVal y As Double)
        If x < r.rectLeft Then r.rectLeft = CSng(x)
        If x > r.rectRight Then r.rectRight = CSng(x)
        If y < r.Bottom Then r.Bottom = CSng(y)
        If y > r.Top Then r.Top = CSng(y)
    End Sub
    Friend Function UnionRect(ByVal a As FloatRect, ByVal b As FloatRect) As FloatRect
        ' a is a copy, so the caller's value is unchanged; b adds its two opposite corners to it.
        AddPoint(a, b.rectLeft, b.Bottom)
        AddPoint(a, b.rectRight, b.Top)
        Return a
    End Function
    Friend Function IsEmptyRect(ByVal r As FloatRect) As Boolean
        Return r.rectLeft > r.rectRight
    End Function

    ''' <summary>Points that outline an element: ends of lines, samples along arcs, circles and ellipses, the box of a text.</summary>
    Friend Function ElementPoints(ByVal e As DataElement) As List(Of PointF)
        Dim pts As New List(Of PointF)
        Select Case e.uiType
            Case ElementArc
                ' Start at (X1,Y1), centre (X2,Y2), sweep angle in degrees.
                Dim r As Double = Math.Sqrt((e.X1 - e.X2) ^ 2 + (e.Y1 - e.Y2) ^ 2)
                Dim a0 As Double = Math.Atan2(e.Y1 - e.Y2, e.X1 - e.X2)
                Dim sweep As Double = e.angle * Math.PI / 180
                ' One segment per 10 degrees of sweep, with at least two: 90 degrees gives 9
                ' segments and 10 points, and 5 degrees gives 2 segments. A negative angle sweeps
                ' clockwise.
                Dim n As Integer = Math.Max(2, CInt(Math.Ceiling(Math.Abs(e.angle) / 10)))
                For i As Integer = 0 To n
                    Dim a As Double = a0 + sweep * i / n
                    pts.Add(New PointF(CSng(e.X2 + r * Math.Cos(a)), CSng(e.Y2 + r * Math.Sin(a))))
                Next
            ' Circle: centre X1/Y1, radius taken from angle, and 36 points 10 degrees apart with
            ' the first not repeated.
            Case 3
                For i As Integer = 0 To 35
                    Dim a As Double = i * Math.PI / 18
                    pts.Add(New PointF(CSng(e.X1 + e.angle * Math.Cos(a)), CSng(e.Y1 + e.angle * Math.Sin(a))))
                Next
            ' Ellipse: the semi-axes X2 and Y2 are laid out, then turned by angle degrees about
            ' the centre X1/Y1.
            Case 4
                Dim rot As Double = e.angle * Math.PI / 180
                For i As Integer = 0 To 35
                    Dim a As Double = i * Math.PI / 18
                    Dim u As Double = e.X2 * Math.Cos(a), v As Double = e.Y2 * Math.Sin(a)
                    pts.Add(New PointF(CSng(e.X1 + u * Math.Cos(rot) - v * Math.Sin(rot)), CSng(e.Y1 + u * Math.Sin(rot) + v * Math.Cos(rot))))
                Next
            Case DataType.dxfText
                ' X2 is the character width, Y2 the height, TextValue the length in bytes.
                Dim w As Double = e.X2 * Math.Max(1, CInt(e.TextValue)), h As Double = e.Y2
                Dim rot As Double = e.angle * Math.PI / 180
                For Each c As PointF In {New PointF(0, 0), New PointF(CSng(w), 0), New PointF(CSng(w), CSng(h)), New PointF(0, CSng(h))}
                    pts.Add(New PointF(CSng(e.X1 + c.X * Math.Cos(rot) - c.Y * Math.Sin(rot)), CSng(e.Y1 + c.X * Math.Sin(rot) + c.Y * Math.Cos(rot))))
                Next
            ' Lines, type 5, splines and any other type give their two stored points.
            Case Else
                pts.Add(New PointF(e.X1, e.Y1))
                pts.Add(New PointF(e.X2, e.Y2))
        End Select
        Return pts
    End Function
    Friend Function ElementRect(ByVal e As DataElement) As FloatRect
        Dim r As FloatRect = EmptyRect()
        For Each p As PointF In ElementPoints(e)
            AddPoint(r, p.X, p.Y)
        Next
        Return r
    End Function
    Friend Function ElementStart(ByVal e As DataElement) As PointF
        ' Every type starts at X1/Y1; for circles, ellipses and texts that point is the centre or
        ' the insertion point.
        Return New PointF(e.X1, e.Y1)
    End Function
    Friend Function ElementEnd(ByVal e As DataElement) As PointF
        ' An arc stores its centre in X2/Y2, so its end is the last point sampled by
        ' ElementPoints.
        If e.uiType = ElementArc Then
            Dim pts As List(Of PointF) = ElementPoints(e)
            Return pts(pts.Count - 1)
        End If
        Return New PointF(e.X2, e.Y2)
    End Function

    ''' <summary>Bounds of a contour from its elements; also writes them into the record.</summary>
    Friend Function ResetMimBounds(ByVal mimPtr As IntPtr) As FloatRect
        Dim m As M_MinData = RdMim(mimPtr)
        Dim r As FloatRect = EmptyRect()
        For Each p As IntPtr In MimElements(m)
            r = UnionRect(r, ElementRect(RdEle(p)))
        Next
        ' A contour with no elements gets an all-zero box instead of the inverted one.
        If IsEmptyRect(r) Then r = New FloatRect
        m.Bounds = r
        WrMim(mimPtr, m)
        Return r
    End Function
    ''' <summary>Bounds of a group: its contours' bounds moved by its offset.</summary>
    Friend Function ResetGroupBounds(ByVal groupPtr As IntPtr, ByVal fromElements As Boolean) As FloatRect
        Dim g As M_GroupData = RdGrp(groupPtr)
        Dim r As FloatRect = EmptyRect()
        For Each p As IntPtr In GroupMims(g)
            ' With fromElements, each owned contour's bounds are rebuilt first; a link copy's
            ' contours belong to another group, so their stored bounds are used.
            r = UnionRect(r, If(fromElements AndAlso g.LinkCopySourceGroupID = 0, ResetMimBounds(p), RdMim(p).Bounds))
        Next
        If IsEmptyRect(r) Then
            r = New FloatRect
        Else
            ' Example: a contour box of 0..10 by 0..5 with offset (100, 20) gives 100..110 by
            ' 20..25.
            r.rectLeft += g.OfsetX : r.rectRight += g.OfsetX
            r.Top += g.OfsetY : r.Bottom += g.OfsetY
        End If
        g = RdGrp(groupPtr)
        g.Bounds = r
        WrGrp(groupPtr, g)
        Return r
    End Function

    Friend Sub ReadPtrArray(ByVal arr As IntPtr, ByVal count As Integer, ByVal list As List(Of IntPtr))
        ' arr holds count pointers of IntPtr.Size bytes each; zero entries are skipped and the
        ' rest are appended to list.
        If arr = IntPtr.Zero Then Return
        For i As Integer = 0 To count - 1
            Dim p As IntPtr
            Getmemory(p, MemAt(arr, CLng(i) * IntPtr.Size), IntPtr.Size)
            If p <> IntPtr.Zero Then list.Add(p)
        Next
    End Sub

    '------------------------------------------------------------------ the fileio functions
    ''' <summary>Starts the element chain with *lpData.</summary>
    Public Function FirstSetMimData(ByRef lpctrdata As Memorytable, ByRef lpData As DataElement) As Boolean
        If lpctrdata.Noa = lpctrdata.Som Then
            ' Nothing is in the block yet, so no layer node of it can exist.
            lpctrdata.Sol = IntPtr.Zero
            lpctrdata.Bol = IntPtr.Zero
            lpctrdata.LayerCnt = 0
        End If
        ' The first element opens a new chain: Sof and Boe both point at it, and any earlier chain
        ' in the table is no longer reached from Sof.
        Dim p As IntPtr = MemTake(lpctrdata, SzEle)
        If p = IntPtr.Zero Then Return False
        Dim e As DataElement = lpData
        e.LpBefore = IntPtr.Zero
        e.Lpafter = IntPtr.Zero
        WrEle(p, e)
        lpctrdata.Sof = p
        lpctrdata.Boe = p
        Return True
    End Function

    ''' <summary>Links *lpData on at the end of the element chain.</summary>
    Public Function SetMimData(ByRef lpctrdata As Memorytable, ByRef lpData As DataElement) As Boolean
        ' With Boe zero, NewElementAfter starts the chain at Sof instead.
        Return NewElementAfter(lpctrdata, lpctrdata.Boe, lpData) <> IntPtr.Zero
    End Function

    Public Function GetMimData(ByVal lpSrc As IntPtr, ByRef lpDest As DataElement) As Boolean
        ' A zero address gives False and leaves lpDest unchanged.
        If lpSrc = IntPtr.Zero Then Return False
        GetEle2(lpDest, lpSrc)
        Return True
    End Function

    ''' <summary>
    ''' Turns uiCount new elements (from lpNextAddress along Lpafter) into contour records: a
    ''' contour is a run of connected lines, arcs and spline pieces of one group and layer (an end
    ''' meeting the next start within SamePointWidth), ending where it closes; circles, ellipses,
    ''' texts and stored splines are contours of their own. Each contour goes into the group of its
    ''' id (made at Bog when missing) and onto its layer's list.
    ''' </summary>
    Public Function SortData(ByRef lpctrdata As Memorytable, ByVal lpNextAddress As IntPtr, ByVal uiCount As Integer) As Boolean
        ' Nothing to sort gives False.
        If uiCount <= 0 OrElse lpNextAddress = IntPtr.Zero Then Return False
        ' A SamePointWidth of zero or less falls back to 0.001 as the joining distance.
        Dim tol As Double = If(lpctrdata.SamePointWidth > 0, lpctrdata.SamePointWidth, 0.001)
        Dim ptrs As New List(Of IntPtr)
        Dim els As New List(Of DataElement)
        Dim p As IntPtr = lpNextAddress
        ' At most uiCount elements are read, and fewer if the chain ends first.
        Do While p <> IntPtr.Zero AndAlso ptrs.Count < uiCount
            Dim e As DataElement = RdEle(p)
            ptrs.Add(p)
            els.Add(e)
            p = e.Lpafter
        Loop
        ' Split into runs: (first index, count).
        Dim runs As New List(Of Integer())
        Dim cur() As Integer = Nothing
        Dim startPt, endPt As PointF
        Dim closed As Boolean, inSpline As Boolean
        For i As Integer = 0 To els.Count - 1
            Dim e As DataElement = els(i)
            ' Only lines, arcs, type 5 and splines chain; anything else is a run of one, marked
            ' closed so nothing joins it.
            Dim chain As Boolean = (e.uiType = ElementLine OrElse e.uiType = ElementArc OrElse e.uiType = 5 OrElse e.uiType = ElementSpline)
            Dim joined As Boolean = False
            If cur IsNot Nothing AndAlso chain Then
                Dim prev As DataElement = els(i - 1)
                ' A change of group or layer always ends a run.
                If prev.uiGroupID = e.uiGroupID AndAlso prev.uiLayerID = e.uiLayerID Then
                    ' Between two spline records, everything of the same group and layer joins
                    ' without a distance test; the second spline record is joined and then ends
                    ' that state at the toggle below.
                    If inSpline Then
                        joined = True
                        endPt = ElementEnd(e)
                    ElseIf Not closed AndAlso (prev.uiType = ElementLine OrElse prev.uiType = ElementArc OrElse prev.uiType = 5 OrElse prev.uiType = ElementSpline) Then
                        ' An element may follow forwards (its start meets the run's end) or
                        ' reversed (its end meets it). A reversed element's start becomes the
                        ' run's new end; the element itself is not turned around.
                        If Near(ElementStart(e), endPt, tol) Then
                            joined = True
                            endPt = ElementEnd(e)
                        ElseIf Near(ElementEnd(e), endPt, tol) Then
                            joined = True
                            endPt = ElementStart(e)
                        End If
                    End If
                End If
            End If
            If joined Then
                cur(1) += 1
            Else
                ' A new run keeps its start point so the closing test can use it.
                cur = New Integer() {i, 1}
                runs.Add(cur)
                startPt = ElementStart(e)
                endPt = ElementEnd(e)
                closed = Not chain
                inSpline = False
            End If
            ' Each spline record flips the state: the first opens a spline and the next closes it.
            If e.uiType = ElementSpline Then inSpline = Not inSpline
            ' A run of two or more that returns to its start is closed, so the next element starts
            ' a new run even if it touches. Example: four lines of a square close on the fourth,
            ' so a fifth line starts a run of its own.
            If chain AndAlso Not inSpline AndAlso cur(1) > 1 AndAlso Near(endPt, startPt, tol) Then closed = True
        Next

        ' These hold, per group id, the group record and its current last contour, and per layer
        ' id, its last contour. They keep appends from walking the chains again for each run.
        Dim groupCache As New Dictionary(Of Short, IntPtr)
        Dim groupLast As New Dictionary(Of Short, IntPtr)
        Dim layerLast As New Dictionary(Of Short, IntPtr)
        Dim made As Integer = 0
        For Each run As Integer() In runs
            Dim first As DataElement = els(run(0))
            Dim m As M_MinData
            m.Initialize()
            Dim r As FloatRect = EmptyRect()
            ' The contour's elements are the run's consecutive records along Lpafter, so Lpstart
            ' and uiCount are enough to reach them.
            For k As Integer = run(0) To run(0) + run(1) - 1
                r = UnionRect(r, ElementRect(els(k)))
            Next
            m.Bounds = r
            m.uiGroupID = first.uiGroupID
            m.uiLayerID = first.uiLayerID
            m.uiCount = CShort(run(1))
            m.Lpstart = ptrs(run(0))
            Dim mp As IntPtr = MemTake(lpctrdata, SzMim)
            ' A full block stops the sort with False.
            If mp = IntPtr.Zero Then Return False
            WrMim(mp, m)
            Dim gp As IntPtr
            ' A group is looked up, or made at Bog, once per id; its existing tail is found once
            ' and then kept in groupLast.
            If Not groupCache.TryGetValue(first.uiGroupID, gp) Then
                gp = FindGroup(lpctrdata, first.uiGroupID)
                If gp = IntPtr.Zero Then
                    Dim g As M_GroupData
                    g.Initialize()
                    g.uiGroupID = first.uiGroupID
                    gp = NewGroupRecord(lpctrdata, g)
                    If gp = IntPtr.Zero Then Return False
                End If
                groupCache(first.uiGroupID) = gp
                Dim members As List(Of IntPtr) = GroupMims(RdGrp(gp))
                groupLast(first.uiGroupID) = If(members.Count = 0, IntPtr.Zero, members(members.Count - 1))
            End If
            Dim wasEmpty As Boolean = groupLast(first.uiGroupID) = IntPtr.Zero
            AppendMim(gp, groupLast(first.uiGroupID), mp)
            groupLast(first.uiGroupID) = mp
            Dim gd As M_GroupData = RdGrp(gp)
            ' The first contour in an empty group replaces the group's bounds, and later ones
            ' widen them; group offsets are not added here.
            gd.Bounds = If(wasEmpty, r, UnionRect(gd.Bounds, r))
            WrGrp(gp, gd)
            ' Negative layer ids stay off every layer list.
            If first.uiLayerID >= 0 Then
                Dim lp As IntPtr = FindOrNewLayer(lpctrdata, first.uiLayerID)
                If lp = IntPtr.Zero Then Return False
                Dim lastL As IntPtr
                If Not layerLast.TryGetValue(first.uiLayerID, lastL) Then
                    Dim members As List(Of IntPtr) = LayerMims(RdLay(lp))
                    lastL = If(members.Count = 0, IntPtr.Zero, members(members.Count - 1))
                End If
                AppendMimToLayer(lp, lastL, mp)
                layerLast(first.uiLayerID) = mp
            End If
            ' Soc is set by the first contour ever made, and Boc follows the newest one.
            If lpctrdata.Soc = IntPtr.Zero Then lpctrdata.Soc = mp
            lpctrdata.Boc = mp
            made += 1
        Next
        ' cID grows by the number of contours made in this call.
        lpctrdata.cID += made
        Return made > 0
    End Function

    Private Function Near(ByVal a As PointF, ByVal b As PointF, ByVal tol As Double) As Boolean
        ' A square test, not a distance: with tol 0.001, points 0.0008 apart in both X and Y count
        ' as the same, though they are about 0.0011 apart.
        Return Math.Abs(a.X - b.X) <= tol AndAlso Math.Abs(a.Y - b.Y) <= tol
    End Function

    ''' <summary>
    ''' Marks, in bit 0 of every element's Uiflag, whether a contour lies inside an odd number of the
    ''' other closed contours of its group (1) or not (0). The listed contours are taken as one set,
    ''' and each listed group as another.
    ''' </summary>
    Public Function InOutData(ByRef lpctrdata As Memorytable, ByVal lpData As IntPtr, ByVal lpGroupdata As IntPtr, ByVal uiCount As Integer, ByVal uiCount2 As Integer) As Boolean
        Dim mims As New List(Of IntPtr)
        ' The listed contours are compared only with each other, then each listed group's contours
        ' among themselves; groups with no contours and link copies are passed over.
        ReadPtrArray(lpData, uiCount, mims)
        If mims.Count > 0 Then MarkInOut(mims)
        Dim groups As New List(Of IntPtr)
        ReadPtrArray(lpGroupdata, uiCount2, groups)
        For Each gp As IntPtr In groups
            Dim g As M_GroupData = RdGrp(gp)
            If g.uiCount > 0 AndAlso g.LinkCopySourceGroupID = 0 Then MarkInOut(GroupMims(g))
        Next
        Return True
    End Function

    Private Sub MarkInOut(ByVal mims As List(Of IntPtr))
        Dim polys As New List(Of List(Of PointF))
        Dim isClosed As New List(Of Boolean)
        ' Each contour's outline is its elements' sample points joined in chain order.
        For Each mp As IntPtr In mims
            Dim pts As New List(Of PointF)
            Dim els As List(Of IntPtr) = MimElements(RdMim(mp))
            Dim closedShape As Boolean = False
            For Each ep As IntPtr In els
                Dim e As DataElement = RdEle(ep)
                If e.uiType = 3 OrElse e.uiType = 4 Then closedShape = True
                pts.AddRange(ElementPoints(e))
            Next
            polys.Add(pts)
            ' An outline is closed when it has more than two points and either holds a circle or
            ' ellipse or has its first and last points within 0.01.
            isClosed.Add(pts.Count > 2 AndAlso (closedShape OrElse Near(pts(0), pts(pts.Count - 1), 0.01)))
        Next
        For i As Integer = 0 To mims.Count - 1
            Dim depth As Integer = 0
            If polys(i).Count > 0 Then
                For j As Integer = 0 To mims.Count - 1
                    ' Depth counts the other closed contours that hold this contour's first point.
                    ' Example: three nested squares give depths 0, 1 and 2, so the bits are 0, 1
                    ' and 0 from the outside in.
                    If j <> i AndAlso isClosed(j) AndAlso Inside(polys(i)(0), polys(j)) Then depth += 1
                Next
            End If
            For Each ep As IntPtr In MimElements(RdMim(mims(i)))
                Dim e As DataElement = RdEle(ep)
                ' Only bit 0 changes; the other flag bits are kept.
                e.Uiflag = CShort((e.Uiflag And Not 1) Or (depth Mod 2))
                WrEle(ep, e)
            Next
        Next
    End Sub

    Private Function Inside(ByVal pt As PointF, ByVal poly As List(Of PointF)) As Boolean
        Dim c As Boolean = False
        Dim j As Integer = poly.Count - 1
        For i As Integer = 0 To poly.Count - 1
            ' An even-odd ray test: each edge that straddles the point's Y and lies to its right
            ' flips c. The straddle test skips horizontal edges, so the divisor is never zero, and
            ' j starting at the last point closes the polygon.
            If ((poly(i).Y > pt.Y) <> (poly(j).Y > pt.Y)) AndAlso
               (pt.X < (poly(j).X - poly(i).X) * (pt.Y - poly(i).Y) / (poly(j).Y - poly(i).Y) + poly(i).X) Then c = Not c
            j = i
        Next
        Return c
    End Function

    ''' <summary>
    ''' Unlinks the listed contours from their groups and layers and the listed groups from the group
    ''' chain. Their elements stay where they are.
    ''' </summary>
    Public Function DeleteData(ByRef lpctrdata As Memorytable, ByVal lpMimdata As IntPtr, ByVal lpGroupdata As IntPtr, ByVal uicount1 As Short, ByVal uiCount2 As Short) As Boolean
        Dim mims As New List(Of IntPtr)
        ReadPtrArray(lpMimdata, uicount1, mims)
        ' A listed contour leaves its group's chain and its layer list; its record stays in the
        ' block until Garbage.
        For Each mp As IntPtr In mims
            Dim gp As IntPtr = GroupOfMim(lpctrdata, mp)
            If gp <> IntPtr.Zero Then UnlinkMimFromGroup(gp, mp)
            UnlinkMimFromLayer(lpctrdata, mp)
        Next
        Dim groups As New List(Of IntPtr)
        ReadPtrArray(lpGroupdata, uiCount2, groups)
        For Each gp As IntPtr In groups
            Dim g As M_GroupData = RdGrp(gp)
            ' An owned group's contours leave their layer lists but stay chained to the group
            ' record; a link copy's contours belong to its source and stay on their lists.
            If g.LinkCopySourceGroupID = 0 Then
                For Each mp As IntPtr In GroupMims(g)
                    UnlinkMimFromLayer(lpctrdata, mp)
                Next
            End If
            ' The group is unlinked from the Sog/Bog chain, and Sog or Bog is moved when the group
            ' was at an end.
            If g.LpBefore <> IntPtr.Zero Then
                Dim pv As M_GroupData = RdGrp(g.LpBefore)
                pv.Lpafter = g.Lpafter
                WrGrp(g.LpBefore, pv)
            Else
                lpctrdata.Sog = g.Lpafter
            End If
            If g.Lpafter <> IntPtr.Zero Then
                Dim nx As M_GroupData = RdGrp(g.Lpafter)
                nx.LpBefore = g.LpBefore
                WrGrp(g.Lpafter, nx)
            Else
                lpctrdata.Bog = g.LpBefore
            End If
            ' uiCount -1 marks the group deleted, so AllGroups, and through it Garbage, pass over
            ' it.
            g.uiCount = -1
            g.LpBefore = IntPtr.Zero
            g.Lpafter = IntPtr.Zero
            WrGrp(gp, g)
        Next
        Return True
    End Function

    Friend Function MovedElement(ByVal e As DataElement, ByVal dx As Single, ByVal dy As Single) As DataElement
        e.X1 += dx
        e.Y1 += dy
        ' Circles, ellipses and texts keep sizes in X2/Y2, so only their first point moves; other
        ' types move both points.
        If e.uiType <> 3 AndAlso e.uiType <> 4 AndAlso e.uiType <> DataType.dxfText Then
            e.X2 += dx
            e.Y2 += dy
        End If
        Return e
    End Function

    ''' <summary>
    ''' Rotates the listed contours, and every contour of the listed groups, about (ox, oy) by Rad:
    ''' ellipses and texts turn their insertion point and add the angle in degrees, circles turn
    ''' their centre, other elements turn both points. Bounds are rebuilt.
    ''' </summary>
    Public Function CalcRotate(ByRef lpctrdata As Memorytable, ByVal lpMimdata As IntPtr, ByVal lpGroupdata As IntPtr, ByVal uicount1 As Short, ByVal uiCount2 As Short, ByVal ox As Single, ByVal oy As Single, ByVal Rad As Double) As Boolean
        Dim mims As New List(Of IntPtr)
        ReadPtrArray(lpMimdata, uicount1, mims)
        Dim touched As New List(Of IntPtr)
        ' Each listed contour is turned, and the group that holds it is noted so its bounds are
        ' rebuilt.
        For Each mp As IntPtr In mims
            RotateMim(mp, ox, oy, Rad)
            Dim gp As IntPtr = GroupOfMim(lpctrdata, mp)
            If gp <> IntPtr.Zero AndAlso Not touched.Contains(gp) Then touched.Add(gp)
        Next
        Dim groups As New List(Of IntPtr)
        ReadPtrArray(lpGroupdata, uiCount2, groups)
        For Each gp As IntPtr In groups
            Dim g As M_GroupData = RdGrp(gp)
            ' A link copy's contours belong to its source group and are not turned through it,
            ' though its bounds are still rebuilt.
            If g.LinkCopySourceGroupID = 0 Then
                For Each mp As IntPtr In GroupMims(g)
                    RotateMim(mp, ox, oy, Rad)
                Next
            End If
            If Not touched.Contains(gp) Then touched.Add(gp)
        Next
        For Each gp As IntPtr In touched
            ' RotateMim has already rebuilt every turned contour's bounds, so the groups read the
            ' stored ones.
            ResetGroupBounds(gp, False)
        Next
        Return True
    End Function

    Private Sub RotateMim(ByVal mimPtr As IntPtr, ByVal ox As Single, ByVal oy As Single, ByVal rad As Double)
        Dim c As Double = Math.Cos(rad), s As Double = Math.Sin(rad)
        For Each ep As IntPtr In MimElements(RdMim(mimPtr))
            Dim e As DataElement = RdEle(ep)
            ' A standard rotation about (ox, oy). Example: with origin (0, 0) and Rad π/2, (1, 0)
            ' goes to (0, 1).
            Dim x As Double = e.X1 - ox, y As Double = e.Y1 - oy
            e.X1 = CSng(ox + x * c - y * s)
            e.Y1 = CSng(oy + x * s + y * c)
            ' Ellipses and texts add the turn to their angle, and a circle only moves its centre;
            ' an arc turns its start and centre and keeps its sweep.
            If e.uiType = 4 OrElse e.uiType = DataType.dxfText Then
                e.angle = CSng(e.angle + rad * 180 / Math.PI)
            ElseIf e.uiType <> 3 Then
                x = e.X2 - ox : y = e.Y2 - oy
                e.X2 = CSng(ox + x * c - y * s)
                e.Y2 = CSng(oy + x * s + y * c)
            End If
            WrEle(ep, e)
        Next
        ResetMimBounds(mimPtr)
    End Sub

    ''' <summary>
    ''' Copies the live records (groups not deleted, their contours and elements, the layer nodes)
    ''' packed into the fresh block p1, rewrites every link, and points the table at p1. The caller
    ''' sets Bom and frees the old block.
    ''' </summary>
    Public Function Garbage(ByRef lpctrdata As Memorytable, ByVal p1 As IntPtr) As Boolean
        If p1 = IntPtr.Zero Then Return False
        ' All work goes to the copy nt, so a False return leaves the caller's table as it was.
        Dim nt As Memorytable = lpctrdata
        ' The new block gets the same size as the old one.
        nt.Som = p1 : nt.Noa = p1 : nt.Bom = MemAt(p1, lpctrdata.Bom.ToInt64 - lpctrdata.Som.ToInt64)
        nt.Sof = p1 : nt.Boe = IntPtr.Zero : nt.Soc = IntPtr.Zero : nt.Boc = IntPtr.Zero
        nt.Sog = IntPtr.Zero : nt.Bog = IntPtr.Zero : nt.Sol = IntPtr.Zero : nt.Bol = IntPtr.Zero
        nt.LayerCnt = 0 : nt.cID = 0
        Dim map As New Dictionary(Of Long, IntPtr)
        Dim links As New List(Of IntPtr)    ' link-copy groups: new address
        ' Groups keep their chain order. AllGroups leaves out deleted groups, and with them any
        ' record that is reached only through them.
        For Each gp As IntPtr In AllGroups(lpctrdata)
            Dim g As M_GroupData = RdGrp(gp)
            Dim ng As M_GroupData = g
            ng.Lpstart = IntPtr.Zero
            ng.uiCount = 0
            Dim ngp As IntPtr = NewGroupRecord(nt, ng)
            If ngp = IntPtr.Zero Then Return False
            ' A link copy's Lpstart still points into the old block; it is mapped after all
            ' contours have moved.
            If g.LinkCopySourceGroupID <> 0 Then
                ng = RdGrp(ngp)
                ng.Lpstart = g.Lpstart      ' mapped below
                ng.uiCount = g.uiCount
                WrGrp(ngp, ng)
                links.Add(ngp)
                Continue For
            End If
            Dim lastM As IntPtr = IntPtr.Zero
            ' Contours, then their elements, are copied in group and chain order, so each
            ' contour's elements end up consecutive in one new element chain.
            For Each mp As IntPtr In GroupMims(g)
                Dim m As M_MinData = RdMim(mp)
                Dim nmp As IntPtr = MemTake(nt, SzMim)
                If nmp = IntPtr.Zero Then Return False
                map(mp.ToInt64) = nmp
                Dim nm As M_MinData = m
                nm.Lpstart = IntPtr.Zero : nm.uiCount = 0
                nm.lpLayerPrev = IntPtr.Zero : nm.lpLayerNext = IntPtr.Zero
                Dim prevE As IntPtr = IntPtr.Zero
                For Each ep As IntPtr In MimElements(m)
                    Dim e As DataElement = RdEle(ep)
                    Dim nep As IntPtr = MemTake(nt, SzEle)
                    If nep = IntPtr.Zero Then Return False
                    ' Element links are rebuilt from the new chain; the contour's other fields,
                    ' apart from its links and count, are copied as they were.
                    e.LpBefore = nt.Boe
                    e.Lpafter = IntPtr.Zero
                    WrEle(nep, e)
                    If nt.Boe <> IntPtr.Zero Then
                        Dim pv As DataElement = RdEle(nt.Boe)
                        pv.Lpafter = nep
                        WrEle(nt.Boe, pv)
                    Else
                        nt.Sof = nep
                    End If
                    nt.Boe = nep
                    If nm.uiCount = 0 Then nm.Lpstart = nep
                    nm.uiCount += 1S
                Next
                WrMim(nmp, nm)
                AppendMim(ngp, lastM, nmp)
                lastM = nmp
                If nt.Soc = IntPtr.Zero Then nt.Soc = nmp
                nt.Boc = nmp
                nt.cID += 1
            Next
        Next
        For Each ngp As IntPtr In links
            Dim g As M_GroupData = RdGrp(ngp)
            Dim np As IntPtr = IntPtr.Zero
            ' A link copy whose first contour was not copied is left empty, with a zero start and
            ' a count of 0.
            If Not map.TryGetValue(g.Lpstart.ToInt64, np) Then g.uiCount = 0
            g.Lpstart = np
            WrGrp(ngp, g)
        Next
        ' Layer nodes in their order, each list in its order, live contours only.
        Dim tails As New Dictionary(Of Short, IntPtr)
        ' linked records the new contours already placed, so a contour never lands on two lists.
        Dim linked As New HashSet(Of Long)
        Dim lp As IntPtr = lpctrdata.Sol
        Dim seen As New HashSet(Of Long)
        Do While lp <> IntPtr.Zero AndAlso seen.Add(lp.ToInt64)
            Dim l As M_Layer = RdLay(lp)
            ' Only the first node of each layer id is copied; a later node with the same id is
            ' skipped.
            If Not tails.ContainsKey(l.layerID) Then
                Dim nlp As IntPtr = FindOrNewLayer(nt, l.layerID)
                If nlp = IntPtr.Zero Then Return False
                Dim lastL As IntPtr = IntPtr.Zero
                For Each mp As IntPtr In LayerMims(l)
                    Dim nmp As IntPtr
                    ' A contour stays on the list only if it was copied and still has this layer's
                    ' id.
                    If map.TryGetValue(mp.ToInt64, nmp) AndAlso RdMim(nmp).uiLayerID = l.layerID AndAlso linked.Add(nmp.ToInt64) Then
                        AppendMimToLayer(nlp, lastL, nmp)
                        lastL = nmp
                    End If
                Next
                tails(l.layerID) = lastL
            End If
            lp = l.lpNext
        Loop
        ' Contours that were on no list go onto the list of their layer now.
        For Each nmp As IntPtr In map.Values
            Dim m As M_MinData = RdMim(nmp)
            ' Contours with a negative layer id stay off every list.
            If m.uiLayerID < 0 OrElse Not linked.Add(nmp.ToInt64) Then Continue For
            Dim lastL As IntPtr = IntPtr.Zero
            ' Each goes after the tail left by the copied list, or starts the list when the layer
            ' had none.
            tails.TryGetValue(m.uiLayerID, lastL)
            Dim nlp As IntPtr = FindOrNewLayer(nt, m.uiLayerID)
            If nlp = IntPtr.Zero Then Return False
            AppendMimToLayer(nlp, lastL, nmp)
            tails(m.uiLayerID) = nmp
        Next
        ' Only at this point does the caller's table point at p1.
        lpctrdata = nt
        Return True
    End Function

    ''' <summary>
    ''' Sets the id on the contour and on every element of it; the group chains are not touched, so
    ''' moving the contour between groups is left to the caller.
    ''' </summary>
    Friend Sub SetMimGroupId(ByVal mimPtr As IntPtr, ByVal groupId As Short)
        Dim m As M_MinData = RdMim(mimPtr)
        m.uiGroupID = groupId
        WrMim(mimPtr, m)
        For Each ep As IntPtr In MimElements(m)
            Dim e As DataElement = RdEle(ep)
            e.uiGroupID = groupId
            WrEle(ep, e)
        Next
    End Sub

    ''' <summary>
    ''' Orders a group's contours, smallest bounds first, so inner shapes come before the shapes
    ''' around them. The records' contents are laid out in lpMim (a zeroed scratch of uiCount
    ''' records) and written back into the same slots, which keep their links.
    ''' </summary>
    Public Function GroupSort(ByVal lpData As IntPtr, ByVal lpMim As IntPtr) As Boolean
        If lpData = IntPtr.Zero OrElse lpMim = IntPtr.Zero Then Return False
        Dim slots As List(Of IntPtr) = GroupMims(RdGrp(lpData))
        Dim contents As New List(Of M_MinData)
        For Each mp As IntPtr In slots
            contents.Add(RdMim(mp))
        Next
        ' Ordered by box area, smallest first; OrderBy is stable, so equal areas keep their chain
        ' order. Example: a 10 by 10 box (100) and a 2 by 3 box (6) put the 6 first.
        Dim order As List(Of M_MinData) = contents.OrderBy(Function(m) CDbl(m.Bounds.rectRight - m.Bounds.rectLeft) * (m.Bounds.Top - m.Bounds.Bottom)).ToList()
        For i As Integer = 0 To order.Count - 1
            ' lpMim must hold at least as many records as the group has contours, at SzMim bytes
            ' each.
            WrMim(MemAt(lpMim, CLng(i) * SzMim), order(i))
        Next
        WriteContents(lpMim, slots)
        Return True
    End Function

    ''' <summary>Writes the contents laid out at scratch into the slots, keeping each slot's links.</summary>
    Private Sub WriteContents(ByVal scratch As IntPtr, ByVal slots As List(Of IntPtr))
        For i As Integer = 0 To slots.Count - 1
            ' Each slot keeps its group and layer links, while Lpstart, the count and the bounds
            ' move with the content, so each contour keeps its own elements.
            Dim keep As M_MinData = RdMim(slots(i))
            Dim m As M_MinData = RdMim(MemAt(scratch, CLng(i) * SzMim))
            m.LpBefore = keep.LpBefore : m.Lpafter = keep.Lpafter
            m.lpLayerPrev = keep.lpLayerPrev : m.lpLayerNext = keep.lpLayerNext
            WrMim(slots(i), m)
        Next
    End Sub

    ''' <summary>
    ''' Clears the marks of user reordering (OrderChanged = 1, set by SetPointer) before an output;
    ''' the order the user set is kept, so the output follows it.
    ''' </summary>
    Public Function OrderInit(ByRef lpctrdata As Memorytable) As Boolean
        For Each gp As IntPtr In AllGroups(lpctrdata)
            Dim g As M_GroupData = RdGrp(gp)
            If g.LinkCopySourceGroupID <> 0 Then Continue For
            Dim slots As List(Of IntPtr) = GroupMims(g)
            Dim contents As New List(Of M_MinData)
            For Each mp As IntPtr In slots
                contents.Add(RdMim(mp))
            Next
            ' Groups with no marked contour are left alone.
            If Not contents.Any(Function(m) m.OrderChanged <> 0) Then Continue For
            For i As Integer = 0 To slots.Count - 1
                Dim keep As M_MinData = RdMim(slots(i))
                Dim m As M_MinData = contents(i)
                ' Contents stay in their own slots; only the mark is cleared, and the slot's links
                ' are re-read and kept.
                m.OrderChanged = 0
                m.LpBefore = keep.LpBefore : m.Lpafter = keep.Lpafter
                m.lpLayerPrev = keep.lpLayerPrev : m.lpLayerNext = keep.lpLayerNext
                WrMim(slots(i), m)
            Next
        Next
        Return True
    End Function

    ''' <summary>Adds *lpData as a new element after lpPrev; the contour record is the caller's.</summary>
    Public Function InsertElement(ByRef lpctrdata As Memorytable, ByVal lpPrev As IntPtr, ByRef lpData As DataElement) As Boolean
        ' A zero lpPrev is refused, so this never appends at Boe as NewElementAfter would.
        If lpPrev = IntPtr.Zero Then Return False
        Return NewElementAfter(lpctrdata, lpPrev, lpData) <> IntPtr.Zero
    End Function

    ''' <summary>Bounds of uiCount elements: lpStart and those that follow it along Lpafter.</summary>
    Public Function GetElementBound(ByRef lpBounds As FloatRect, ByRef lpStart As DataElement, ByVal uiCount As Short) As Boolean
        If uiCount < 1 Then Return False
        ' lpStart is passed in as a copy, so its Lpafter leads to the records after it in the
        ' block. Example: uiCount 3 joins lpStart's box with those of the next two.
        Dim r As FloatRect = ElementRect(lpStart)
        Dim p As IntPtr = lpStart.Lpafter
        For i As Integer = 2 To uiCount
            If p = IntPtr.Zero Then Exit For
            Dim e As DataElement = RdEle(p)
            r = UnionRect(r, ElementRect(e))
            p = e.Lpafter
        Next
        lpBounds = r
        Return True
    End Function

    ''' <summary>Size of the plotter's status record that the caller reads (bytes 0 to 987).</summary>
    Private Const StatusRecordSize As Integer = 988

    ''' <summary>
    ''' Asks the LAN plotter strPortName for its status over its status link and writes the record
    ''' it sends into strFilePath. Returns 0, kStatusPortOpenErr when the link does not open, or
    ''' kStatusGetErr when no full record arrives. The callers close the link.
    ''' </summary>
    Public Function StatusTxtFileOutput(ByRef strPortName As String, ByRef strFilePath As String) As Long
        If LANPortOpenForStatus(strPortName) <> 0 Then Return ErrorCode.kStatusPortOpenErr
        Dim buf(StatusRecordSize - 1) As Byte
        ' Any short read gives kStatusGetErr and no file is written; a failed file write gives the
        ' same code.
        If LANReadBuffForStatus(buf, StatusRecordSize) < StatusRecordSize Then Return ErrorCode.kStatusGetErr
        Try
            ' WriteAllBytes replaces any file already at strFilePath.
            System.IO.File.WriteAllBytes(strFilePath, buf)
        Catch
            Return ErrorCode.kStatusGetErr
        End Try
        Return 0
    End Function
End Module

Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Edits of the current drawing's memory (Etmemory(Eizumenid)) record by record: capacity checks,
''' new groups, contours and elements, deletes, moves between groups, bounds and positions, link
''' copies. A deleted group stays in the chain with uiCount -1. A link copy is a group that shares
''' its source's contours (same Lpstart and uiCount) and is drawn moved by its OfsetX/OfsetY.
''' </summary>
Module MemoryDataEdit
    ''' <summary>Most groups in a drawing and most contours on a layer.</summary>
    Public Const MaxDataCount As Integer = 30000

    ''' <summary>Set when the last operation failed on a count limit rather than on memory.</summary>
    Public dataMaxCountOverErr As Boolean

    ''' <summary>
    ''' Whether size more bytes fit below Bom. overFlag tells they do not; overVol then tells that
    ''' they could not fit even in an empty block. False when the drawing has no block.
    ''' </summary>
    Public Function CheckDataMemorySizeOver(ByVal size As Integer, ByRef overVol As Boolean, ByRef overFlag As Boolean) As Boolean
        overVol = False
        overFlag = False
        If Etmemory Is Nothing OrElse Eizumenid > UBound(Etmemory) Then Return False
        With Etmemory(Eizumenid)
            If .Som = IntPtr.Zero OrElse .Noa = IntPtr.Zero Then Return False
            overFlag = .Noa.ToInt64 + size > .Bom.ToInt64
            overVol = overFlag AndAlso size > .Bom.ToInt64 - .Som.ToInt64
        End With
        Return True
    End Function

    ''' <summary>Whether count more groups stay within MaxDataCount group ids.</summary>
    Public Function CheckGroupCountOver(ByVal count As Integer, ByRef overVol As Boolean, ByRef overFlag As Boolean) As Boolean
        overVol = False
        overFlag = False
        If Etmemory Is Nothing OrElse Eizumenid > UBound(Etmemory) Then Return False
        overFlag = Etmemory(Eizumenid).Gid + count > MaxDataCount
        overVol = overFlag AndAlso count > MaxDataCount
        Return True
    End Function

    Public Function getGroupPtrFromGroupID(ByVal groupId As Short) As IntPtr
        For Each gp As IntPtr In AllGroups(Etmemory(Eizumenid))
            If RdGrp(gp).uiGroupID = groupId Then Return gp
        Next
        Return IntPtr.Zero
    End Function

    Public Function CheckTargetGroupExists(ByVal groupId As Short) As Boolean
        Return getGroupPtrFromGroupID(groupId) <> IntPtr.Zero
    End Function

    ''' <summary>
    ''' Finds the group and its last contour (zero when it has none). With create set, a missing
    ''' group is made empty at the end of the chain.
    ''' </summary>
    Public Function GetTargetGroupLasetMimPtr(ByVal groupId As Short, ByRef lastMimPtr As IntPtr, ByRef groupPtr As IntPtr, ByVal create As Boolean) As Boolean
        lastMimPtr = IntPtr.Zero
        groupPtr = getGroupPtrFromGroupID(groupId)
        If groupPtr = IntPtr.Zero Then
            If Not create Then Return False
            Dim g As M_GroupData
            g.Initialize()
            If Not SetNewGroupData(groupId, groupPtr, g) Then Return False
        End If
        Dim members As List(Of IntPtr) = GroupMims(RdGrp(groupPtr))
        If members.Count > 0 Then lastMimPtr = members(members.Count - 1)
        Return True
    End Function

    ''' <summary>Appends a group record with id groupId at the end of the group chain.</summary>
    Public Function SetNewGroupData(ByVal groupId As Short, ByRef groupPtr As IntPtr, ByVal data As M_GroupData) As Boolean
        dataMaxCountOverErr = False
        groupPtr = IntPtr.Zero
        If groupId > MaxDataCount Then
            dataMaxCountOverErr = True
            Return False
        End If
        data.uiGroupID = groupId
        groupPtr = NewGroupRecord(Etmemory(Eizumenid), data)
        Return groupPtr <> IntPtr.Zero
    End Function

    ''' <summary>
    ''' Appends a contour record: at the end of the chain of the group data.uiGroupID and of the list
    ''' of the layer data.uiLayerID. Its elements come through SetNewElementData.
    ''' </summary>
    Public Function SetNewMimData(ByRef mimPtr As IntPtr, ByVal data As M_MinData) As Boolean
        dataMaxCountOverErr = False
        mimPtr = IntPtr.Zero
        Dim gp As IntPtr = FindGroup(Etmemory(Eizumenid), data.uiGroupID)
        If gp = IntPtr.Zero Then Return False
        Dim p As IntPtr = MemTake(Etmemory(Eizumenid), SzMim)
        If p = IntPtr.Zero Then Return False
        data.Lpstart = IntPtr.Zero
        data.uiCount = 0
        WrMim(p, data)
        LinkMimToGroup(gp, p)
        If LinkMimToLayer(Etmemory(Eizumenid), p, True) > MaxDataCount Then
            dataMaxCountOverErr = True
            Return False
        End If
        With Etmemory(Eizumenid)
            If .Soc = IntPtr.Zero Then .Soc = p
            .Boc = p
            .cID += 1
        End With
        mimPtr = p
        Return True
    End Function

    ''' <summary>Adds an element at the end of the contour (in the element chain, after its last element).</summary>
    Public Function SetNewElementData(ByVal mimPtr As IntPtr, ByRef elePtr As IntPtr, ByVal data As DataElement) As Boolean
        elePtr = IntPtr.Zero
        If mimPtr = IntPtr.Zero Then Return False
        Dim m As M_MinData = RdMim(mimPtr)
        Dim members As List(Of IntPtr) = MimElements(m)
        data.uiGroupID = m.uiGroupID
        data.uiLayerID = m.uiLayerID
        elePtr = NewElementAfter(Etmemory(Eizumenid), If(members.Count = 0, IntPtr.Zero, members(members.Count - 1)), data)
        If elePtr = IntPtr.Zero Then Return False
        m = RdMim(mimPtr)
        If members.Count = 0 Then
            m.Lpstart = elePtr
            m.Bounds = ElementRect(data)
        Else
            m.Bounds = UnionRect(m.Bounds, ElementRect(data))
        End If
        m.uiCount = CShort(members.Count + 1)
        WrMim(mimPtr, m)
        Return True
    End Function

    ''' <summary>
    ''' Marks the group deleted (uiCount -1) and takes its contours off their layers. A deleted link
    ''' copy only leaves its source one copy fewer.
    ''' </summary>
    Public Function DeleteGroupData(ByVal groupPtr As IntPtr, ByVal zumenId As Short) As Boolean
        If groupPtr = IntPtr.Zero Then Return False
        Dim g As M_GroupData = RdGrp(groupPtr)
        If g.uiCount = -1 Then Return True
        If g.LinkCopySourceGroupID <> 0 Then
            Dim sp As IntPtr = FindGroup(Etmemory(zumenId), g.LinkCopySourceGroupID)
            If sp <> IntPtr.Zero Then
                Dim s As M_GroupData = RdGrp(sp)
                If s.LinkCopyCount > 0 Then s.LinkCopyCount -= 1S
                WrGrp(sp, s)
            End If
        Else
            For Each mp As IntPtr In GroupMims(g)
                UnlinkMimFromLayer(Etmemory(zumenId), mp)
            Next
        End If
        g = RdGrp(groupPtr)
        g.uiCount = -1
        WrGrp(groupPtr, g)
        Return True
    End Function

    ''' <summary>
    ''' Takes a contour out of its group and off its layer. A group left with no contour is marked
    ''' deleted.
    ''' </summary>
    Public Sub DeleteMimData(ByVal mimPtr As IntPtr, ByVal zumenId As Short)
        If mimPtr = IntPtr.Zero Then Return
        Dim gp As IntPtr = GroupOfMim(Etmemory(zumenId), mimPtr)
        UnlinkMimFromLayer(Etmemory(zumenId), mimPtr)
        If gp = IntPtr.Zero Then Return
        UnlinkMimFromGroup(gp, mimPtr)
        If RdGrp(gp).uiCount = 0 Then
            Dim g As M_GroupData = RdGrp(gp)
            g.uiCount = -1
            WrGrp(gp, g)
        Else
            ResetGroupBounds(gp, False)
        End If
    End Sub

    ''' <summary>Takes one element out of the contour and the element chain; an emptied contour is deleted.</summary>
    Public Sub DeleteEleData(ByVal elePtr As IntPtr, ByVal mimPtr As IntPtr)
        If elePtr = IntPtr.Zero OrElse mimPtr = IntPtr.Zero Then Return
        Dim m As M_MinData = RdMim(mimPtr)
        Dim members As List(Of IntPtr) = MimElements(m)
        Dim k As Integer = members.IndexOf(elePtr)
        If k < 0 Then Return
        Dim e As DataElement = RdEle(elePtr)
        With Etmemory(Eizumenid)
            If e.LpBefore <> IntPtr.Zero Then
                Dim pv As DataElement = RdEle(e.LpBefore)
                pv.Lpafter = e.Lpafter
                WrEle(e.LpBefore, pv)
            End If
            If e.Lpafter <> IntPtr.Zero Then
                Dim nx As DataElement = RdEle(e.Lpafter)
                nx.LpBefore = e.LpBefore
                WrEle(e.Lpafter, nx)
            End If
            If .Sof = elePtr Then .Sof = e.Lpafter
            If .Boe = elePtr Then .Boe = e.LpBefore
        End With
        m = RdMim(mimPtr)
        If k = 0 Then m.Lpstart = If(members.Count > 1, members(1), IntPtr.Zero)
        m.uiCount = CShort(members.Count - 1)
        WrMim(mimPtr, m)
        If m.uiCount = 0 Then
            DeleteMimData(mimPtr, Eizumenid)
        Else
            ResetMimBounds(mimPtr)
        End If
    End Sub

    ''' <summary>Moves a contour to the end of the chain of the group groupId (which must exist).</summary>
    Public Function moveMimDataToGroup(ByVal mimPtr As IntPtr, ByVal groupId As Short) As Boolean
        If mimPtr = IntPtr.Zero Then Return False
        Dim target As IntPtr = FindGroup(Etmemory(Eizumenid), groupId)
        If target = IntPtr.Zero Then Return False
        Dim from As IntPtr = GroupOfMim(Etmemory(Eizumenid), mimPtr)
        If from = target Then Return True
        If from <> IntPtr.Zero Then UnlinkMimFromGroup(from, mimPtr)
        SetMimGroupId(mimPtr, groupId)
        Dim wasEmpty As Boolean = RdGrp(target).uiCount <= 0
        LinkMimToGroup(target, mimPtr)
        Dim g As M_GroupData = RdGrp(target)
        g.Bounds = If(wasEmpty, RdMim(mimPtr).Bounds, UnionRect(g.Bounds, RdMim(mimPtr).Bounds))
        WrGrp(target, g)
        If from <> IntPtr.Zero AndAlso RdGrp(from).uiCount = 0 Then ResetGroupBounds(from, False)
        Return True
    End Function

    ''' <summary>Puts the group's contours in drawing order (by their first element).</summary>
    Public Sub SortGroupDataMim(ByVal groupPtr As IntPtr)
        If groupPtr = IntPtr.Zero Then Return
        Dim members As List(Of IntPtr) = GroupMims(RdGrp(groupPtr))
        Dim order As List(Of IntPtr) = members.OrderBy(Function(p) RdMim(p).Lpstart.ToInt64).ToList()
        Dim g As M_GroupData = RdGrp(groupPtr)
        g.Lpstart = IntPtr.Zero
        g.uiCount = 0
        WrGrp(groupPtr, g)
        Dim last As IntPtr = IntPtr.Zero
        For Each p As IntPtr In order
            AppendMim(groupPtr, last, p)
            last = p
        Next
    End Sub

    Public Sub reSetMimBoundingBox(ByVal mimPtr As IntPtr)
        If mimPtr <> IntPtr.Zero Then ResetMimBounds(mimPtr)
    End Sub

    Public Sub reSetGroupBoundingBox(ByVal groupPtr As IntPtr)
        If groupPtr <> IntPtr.Zero Then ResetGroupBounds(groupPtr, True)
    End Sub

    Public Sub reSetAllBoundingBox()
        Dim groups As List(Of IntPtr) = AllGroups(Etmemory(Eizumenid))
        For Each gp As IntPtr In groups
            If RdGrp(gp).LinkCopySourceGroupID = 0 Then ResetGroupBounds(gp, True)
        Next
        For Each gp As IntPtr In groups
            If RdGrp(gp).LinkCopySourceGroupID <> 0 Then ResetGroupBounds(gp, False)
        Next
    End Sub

    ''' <summary>Moves every element of the contour by (dx, dy), and its bounds with it.</summary>
    Public Sub moveMimPos(ByVal mimPtr As IntPtr, ByVal dx As Single, ByVal dy As Single)
        If mimPtr = IntPtr.Zero Then Return
        Dim m As M_MinData = RdMim(mimPtr)
        For Each ep As IntPtr In MimElements(m)
            WrEle(ep, MovedElement(RdEle(ep), dx, dy))
        Next
        m = RdMim(mimPtr)
        m.Bounds.rectLeft += dx : m.Bounds.rectRight += dx
        m.Bounds.Top += dy : m.Bounds.Bottom += dy
        WrMim(mimPtr, m)
    End Sub

    ''' <summary>Moves a group by (dx, dy): a link copy through its offset, any other group through its elements.</summary>
    Public Function moveGroupPos(ByVal groupPtr As IntPtr, ByVal dx As Single, ByVal dy As Single) As Boolean
        If groupPtr = IntPtr.Zero Then Return False
        Dim g As M_GroupData = RdGrp(groupPtr)
        If g.LinkCopySourceGroupID <> 0 Then
            g.OfsetX += dx
            g.OfsetY += dy
            WrGrp(groupPtr, g)
        Else
            For Each mp As IntPtr In GroupMims(g)
                moveMimPos(mp, dx, dy)
            Next
        End If
        ResetGroupBounds(groupPtr, False)
        Return True
    End Function

    ''' <summary>Moves all data of the drawing by (dx, dy).</summary>
    Public Sub moveAllDataPos(ByVal zumenId As Short, ByVal dx As Single, ByVal dy As Single)
        Dim keep As Short = Eizumenid
        Eizumenid = zumenId
        Try
            Dim groups As List(Of IntPtr) = AllGroups(Etmemory(zumenId))
            For Each gp As IntPtr In groups
                Dim g As M_GroupData = RdGrp(gp)
                If g.LinkCopySourceGroupID = 0 Then
                    For Each mp As IntPtr In GroupMims(g)
                        moveMimPos(mp, dx, dy)
                    Next
                End If
            Next
            For Each gp As IntPtr In groups
                ResetGroupBounds(gp, False)
            Next
        Finally
            Eizumenid = keep
        End Try
    End Sub

    ''' <summary>
    ''' Makes a link copy of a group moved by (dx, dy): a new group id sharing the source's contours.
    ''' A copy of a link copy refers to the same source, with the offsets added.
    ''' </summary>
    Public Function GroupPtrLinkCopy(ByVal srcPtr As IntPtr, ByVal dx As Single, ByVal dy As Single, ByRef destPtr As IntPtr) As Boolean
        destPtr = IntPtr.Zero
        dataMaxCountOverErr = False
        If srcPtr = IntPtr.Zero Then Return False
        Dim s As M_GroupData = RdGrp(srcPtr)
        Dim basePtr As IntPtr = srcPtr
        Dim ox As Single = dx, oy As Single = dy
        If s.LinkCopySourceGroupID <> 0 Then
            basePtr = FindGroup(Etmemory(Eizumenid), s.LinkCopySourceGroupID)
            If basePtr = IntPtr.Zero Then Return False
            ox += s.OfsetX
            oy += s.OfsetY
        End If
        Dim b As M_GroupData = RdGrp(basePtr)
        Dim c As M_GroupData
        c.Initialize()
        c.Lpstart = b.Lpstart
        c.uiCount = b.uiCount
        c.OfsetX = ox
        c.OfsetY = oy
        c.LinkCopySourceGroupID = b.uiGroupID
        If Not SetNewGroupData(CShort(Etmemory(Eizumenid).Gid + 1), destPtr, c) Then Return False
        b = RdGrp(basePtr)
        b.LinkCopyCount += 1S
        WrGrp(basePtr, b)
        ResetGroupBounds(destPtr, False)
        Return True
    End Function

    Private Function IsLinked(ByVal g As M_GroupData) As Boolean
        Return g.LinkCopyCount > 0 OrElse g.LinkCopySourceGroupID <> 0
    End Function

    ''' <summary>Whether a selected group is a link copy or has link copies.</summary>
    Public Function checkLinkCopyGroup() As Boolean
        For i As Integer = 1 To SeekCountGroup
            If i > UBound(SeekCatchGroup) Then Exit For
            If SeekCatchGroup(i) <> IntPtr.Zero AndAlso IsLinked(RdGrp(SeekCatchGroup(i))) Then Return True
        Next
        Return False
    End Function

    ''' <summary>Whether any group of the drawing is a link copy or has link copies.</summary>
    Public Function checkLinkCopyAllGroup() As Boolean
        For Each gp As IntPtr In AllGroups(Etmemory(Eizumenid))
            If IsLinked(RdGrp(gp)) Then Return True
        Next
        Return False
    End Function

    ''' <summary>Whether a selected group is a link copy.</summary>
    Public Function checkLinkCopyDestinationGroup() As Boolean
        For i As Integer = 1 To SeekCountGroup
            If i > UBound(SeekCatchGroup) Then Exit For
            If SeekCatchGroup(i) <> IntPtr.Zero AndAlso RdGrp(SeekCatchGroup(i)).LinkCopySourceGroupID <> 0 Then Return True
        Next
        Return False
    End Function

    Public Function checkUiTypeInMimData(ByVal uiType As Short, ByVal mimPtr As IntPtr) As Boolean
        If mimPtr = IntPtr.Zero Then Return False
        For Each ep As IntPtr In MimElements(RdMim(mimPtr))
            If RdEle(ep).uiType = uiType Then Return True
        Next
        Return False
    End Function

    Public Function checkUiTypeInGroupData(ByVal uiType As Short, ByVal groupPtr As IntPtr) As Boolean
        If groupPtr = IntPtr.Zero Then Return False
        For Each mp As IntPtr In GroupMims(RdGrp(groupPtr))
            If checkUiTypeInMimData(uiType, mp) Then Return True
        Next
        Return False
    End Function

    ''' <summary>
    ''' Selects everything on layer num: whole groups (judged by their first contour) and the loose
    ''' contours of group 0.
    ''' </summary>
    Public Sub selectLayerData(ByVal num As Short, ByVal zumenId As Short)
        SeekCount = 0
        ReDim SeekCatchdata(0)
        SeekCountGroup = 0
        ReDim SeekCatchGroup(0)
        For Each gp As IntPtr In AllGroups(Etmemory(zumenId))
            Dim g As M_GroupData = RdGrp(gp)
            Dim members As List(Of IntPtr) = GroupMims(g)
            If g.uiGroupID = 0 Then
                For Each mp As IntPtr In members
                    If RdMim(mp).uiLayerID = num Then
                        SeekCount += 1
                        ReDim Preserve SeekCatchdata(SeekCount)
                        SeekCatchdata(SeekCount) = mp
                    End If
                Next
            ElseIf members.Count > 0 AndAlso RdMim(members(0)).uiLayerID = num Then
                SeekCountGroup += 1
                ReDim Preserve SeekCatchGroup(SeekCountGroup)
                SeekCatchGroup(SeekCountGroup) = gp
            End If
        Next
    End Sub
End Module

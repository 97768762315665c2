Imports Project1

''' <summary>
''' The drawing memory (fileio functions and MemoryDataEdit) on a 16 MiB block from the kernel32
''' stand-in, filled the way a reader fills it: elements through MemoryMove.ak, then SortData.
''' </summary>
Public Class MemoryTests
    Implements IDisposable

    Public Sub New()
        ' Both arrays are cut to a single slot and the drawing ID set to 0, so every test works on
        ' slot 0 and nothing from an earlier test carries over.
        ReDim debug_m.Etmemory(0)
        ReDim M_main.jele3(0)
        debug_m.Eizumenid = 0
        ' The block is allocated zero-filled and handed over with its size; Etmemory(0).Som then
        ' names it, which is what Dispose frees.
        M_main.First_M_set(debug_m.GlobalAlloc(debug_m.GMEM_ZEROINIT, M_main.lmemoryspace), M_main.lmemoryspace)
        debug_m.Etmemory(0).SamePointWidth = 0.01
        M_main.jele3(0).First_Read = False
        DXF_m.iReadcount = 0
    End Sub

    ''' <summary>
    ''' Frees whichever block Som names at the end: after Garbage that is the new block, while the
    ''' Garbage test frees the old one itself, so each block is freed once.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        debug_m.GlobalFree(debug_m.Etmemory(0).Som)
    End Sub

    ''' <summary>
    ''' Puts the four sides of an s-by-s square with its lower-left corner at (x, y) as type-1
    ''' elements, all with the same group and layer.
    ''' </summary>
    Private Sub Square(x As Single, y As Single, s As Single, Optional grp As Short = 0, Optional layer As Short = 0)
        ' Each side starts where the previous one ended, (x,y) to (x+s,y) to (x+s,y+s) to (x,y+s)
        ' and back, so the four form one closed loop; Square(0,0,10) gives corners (0,0), (10,0),
        ' (10,10), (0,10).
        For Each p In {({x, y, x + s, y}), ({x + s, y, x + s, y + s}), ({x + s, y + s, x, y + s}), ({x, y + s, x, y})}
            Put(1, p(0), p(1), p(2), p(3), grp, layer)
        Next
    End Sub

    ''' <summary>
    ''' Stores one element as a reader does: the filled DataElement goes into DXF_m.Databuff1 and
    ''' Mmove.ak() takes it from there; iReadcount counts each one, which is why SmallDrawing's 13
    ''' puts give 13.
    ''' </summary>
    Private Sub Put(t As Short, x1 As Single, y1 As Single, x2 As Single, y2 As Single, grp As Short, layer As Short, Optional ang As Single = 0)
        Dim e As debug_m.DataElement
        e.Initialize()
        ' For type 3 the angle slot carries the size: Put(3, 50, 50, 0, 0, 0, 1, 5) is expected to
        ' give a left bound of 45, that is 50 − 5.
        e.uiType = t : e.X1 = x1 : e.Y1 = y1 : e.X2 = x2 : e.Y2 = y2 : e.angle = ang
        e.uiGroupID = grp : e.uiLayerID = layer
        DXF_m.Databuff1 = e
        DXF_m.Mmove.ak()
    End Sub

    ''' <summary>Builds: group 0 = square (4 lines, layer 0) + circle (layer 1); group 1 = big square around a small one.</summary>
    Private Sub SmallDrawing()
        Square(0, 0, 10)
        Put(3, 50, 50, 0, 0, 0, 1, 5)
        Square(100, 0, 40, 1, 0)
        Square(110, 10, 10, 1, 0)
        ' SortData walks iReadcount elements from Sof and builds the contours, groups and layers
        ' that the tests then read.
        Assert.True(debug_m.SortData(debug_m.Etmemory(0), debug_m.Etmemory(0).Sof, DXF_m.iReadcount))
    End Sub

    Private Function Groups() As List(Of debug_m.M_GroupData)
        ' Each pointer is read into an M_GroupData structure value, so the list shows memory as it
        ' was at the call; tests call Groups() again after every change.
        Return debug_m.AllGroups(debug_m.Etmemory(0)).Select(Function(p) debug_m.RdGrp(p)).ToList()
    End Function

    <Fact>
    Public Sub SortData_MakesContoursGroupsAndLayers()
        SmallDrawing()
        Dim t = debug_m.Etmemory(0)
        ' 4 + 1 + 4 + 4 elements were put.
        Assert.Equal(13, DXF_m.iReadcount)
        Assert.Equal(1S, t.Gid)
        ' Four contours: the first square, the circle, and the two squares of group 1.
        Assert.Equal(4, t.cID)
        Dim g = Groups()
        Assert.Equal({0S, 1S}, g.Select(Function(x) x.uiGroupID).ToArray())
        ' Group 0 holds the square's contour (4 elements) first, then the circle's (1).
        Dim g0 = debug_m.GroupMims(g(0)).Select(Function(p) debug_m.RdMim(p)).ToList()
        Assert.Equal({4S, 1S}, g0.Select(Function(m) m.uiCount).ToArray())
        ' Top is the largest Y of the square from (0,0) to (10,10).
        Assert.Equal(10.0F, g0(0).Bounds.Top)
        Assert.Equal(45.0F, g0(1).Bounds.rectLeft)
        ' Group 1's bounds come from the big square, x 100..140 and y 0..40: height 40 plus width
        ' 40 is 80; the inner square at 110..120 lies inside.
        Assert.Equal(80.0F, g(1).Bounds.Top - g(1).Bounds.Bottom + g(1).Bounds.rectRight - g(1).Bounds.rectLeft)
        ' Layer counts are of contours, not elements: the three squares on layer 0, the circle on
        ' layer 1.
        Assert.Equal(3, debug_m.RdLay(debug_m.FindLayer(t, 0)).dataCount)
        Assert.Equal(1, debug_m.RdLay(debug_m.FindLayer(t, 1)).dataCount)
        ' InOutData marks the inner square of group 1 (bit 0) and not the outer one.
        Dim arr = debug_m.GlobalAlloc(debug_m.GMEM_ZEROINIT, IntPtr.Size)
        ' InOutData takes its groups as a block of IntPtr slots; this one slot holds group 1's
        ' pointer.
        Runtime.InteropServices.Marshal.WriteIntPtr(arr, debug_m.AllGroups(t)(1))
        debug_m.InOutData(debug_m.Etmemory(0), IntPtr.Zero, arr, 0, 1)
        ' Groups() is read again after InOutData; bit 0 of the first element's Uiflag is taken for
        ' each contour of group 1, the outer square first.
        Dim flags = debug_m.GroupMims(Groups()(1)).Select(Function(p) debug_m.RdEle(debug_m.RdMim(p).Lpstart).Uiflag And 1).ToArray()
        Assert.Equal({0S, 1S}, flags)
        debug_m.GlobalFree(arr)
    End Sub

    <Fact>
    Public Sub Garbage_KeepsEveryLiveRecordAndLink()
        SmallDrawing()
        ' The circle is group 0's second contour and the only one on layer 1.
        Dim circle = debug_m.GroupMims(Groups()(0))(1)
        MemoryDataEdit.DeleteMimData(circle, 0)
        ' Garbage writes the drawing into a second block of the same size; the old block stays
        ' allocated until Garbage returns, since it is the source of the copy.
        Dim fresh = debug_m.GlobalAlloc(debug_m.GMEM_ZEROINIT, M_main.lmemoryspace)
        Dim old = debug_m.Etmemory(0).Som
        Assert.True(debug_m.Garbage(debug_m.Etmemory(0), fresh))
        debug_m.GlobalFree(old)
        Dim t = debug_m.Etmemory(0)
        Assert.Equal(fresh, t.Som)
        Assert.Equal(3, t.cID)
        ' A pointer is in the new block when it lies from the block's start up to Noa, where its
        ' free space begins.
        Dim inBlock As Func(Of IntPtr, Boolean) = Function(p As IntPtr) p.ToInt64 >= fresh.ToInt64 AndAlso p.ToInt64 < t.Noa.ToInt64
        Dim count = 0
        For Each g In Groups()
            Dim prev = IntPtr.Zero
            For Each mp In debug_m.GroupMims(g)
                Dim m = debug_m.RdMim(mp)
                Assert.True(inBlock(mp))
                ' Each contour's LpBefore must be the previous contour of the same group (zero for
                ' the first), so the back links point into the new block too.
                Assert.Equal(prev, m.LpBefore)
                ' Every remaining contour is a square, so each must give four element pointers
                ' inside the block.
                Assert.Equal(4, debug_m.MimElements(m).Where(inBlock).Count())
                prev = mp
                count += 1
            Next
        Next
        ' Three squares are left: four contours less the deleted circle.
        Assert.Equal(3, count)
        ' One element chain from Sof to Boe through all 12 live elements; layer 1 is empty now.
        Dim n = 0, e = t.Sof
        Do While e <> IntPtr.Zero
            n += 1
            e = debug_m.RdEle(e).Lpafter
        Loop
        ' 13 elements less the circle's one.
        Assert.Equal(12, n)
        Assert.Equal(3, debug_m.RdLay(debug_m.FindLayer(t, 0)).dataCount)
        ' Layer 1's only contour was the circle.
        Assert.Equal(0, debug_m.RdLay(debug_m.FindLayer(t, 1)).dataCount)
    End Sub

    <Fact>
    Public Sub CalcRotate_TurnsGroupsAboutThePivot()
        SmallDrawing()
        Dim arr = debug_m.GlobalAlloc(debug_m.GMEM_ZEROINIT, IntPtr.Size)
        Runtime.InteropServices.Marshal.WriteIntPtr(arr, debug_m.AllGroups(debug_m.Etmemory(0))(1))
        ' Turns group 1 by π/2 (a quarter turn anticlockwise) about (100, 0), the big square's
        ' lower-left corner.
        Assert.True(debug_m.CalcRotate(debug_m.Etmemory(0), IntPtr.Zero, arr, 0, 1, 100, 0, Math.PI / 2))
        debug_m.GlobalFree(arr)
        Dim g1 = Groups()(1)
        ' The group's first contour is the big square, whose first element ran (100,0) to (140,0).
        Dim first = debug_m.RdEle(debug_m.RdMim(g1.Lpstart).Lpstart)
        ' The end (140, 0) lies 40 right of the pivot; a quarter turn puts it 40 above, at (100,
        ' 40); three decimals allow for the rounding of sine and cosine.
        Assert.Equal(100.0F, first.X2, 3)
        Assert.Equal(40.0F, first.Y2, 3)
        ' The square's x 100..140, y 0..40 becomes x 60..100, y 0..40.
        Assert.Equal(60.0F, g1.Bounds.rectLeft, 3)
        Assert.Equal(40.0F, g1.Bounds.Top, 3)
    End Sub

    <Fact>
    Public Sub InsertElement_LinksAfterPrev()
        SmallDrawing()
        ' Soc is the first contour, the square at the origin; Lpstart is its first element.
        Dim sq = debug_m.RdMim(debug_m.Etmemory(0).Soc)
        Dim prev = sq.Lpstart
        ' Kept to check that the old successor's back link is moved to the new element.
        Dim nextOld = debug_m.RdEle(prev).Lpafter
        Dim e As debug_m.DataElement
        e.Initialize()
        e.uiType = 1 : e.X1 = 5 : e.X2 = 10
        Dim boe = debug_m.Etmemory(0).Boe
        ' Inserting between prev and its successor must set both links of the new element and the
        ' successor's LpBefore.
        Assert.True(debug_m.InsertElement(debug_m.Etmemory(0), prev, e))
        Dim added = debug_m.RdEle(prev).Lpafter
        Assert.Equal(nextOld, debug_m.RdEle(added).Lpafter)
        Assert.Equal(prev, debug_m.RdEle(added).LpBefore)
        Assert.Equal(added, debug_m.RdEle(nextOld).LpBefore)
        ' The element is not added at the end, so the last element pointer stays the same.
        Assert.Equal(boe, debug_m.Etmemory(0).Boe)
    End Sub

    <Fact>
    Public Sub CapacityChecks_ReportVolumeAndCount()
        SmallDrawing()
        Dim vol As Boolean, over As Boolean
        ' Free bytes lie between Noa and Bom; for this small drawing the span fits in Integer.
        Dim free = CInt(debug_m.Etmemory(0).Bom.ToInt64 - debug_m.Etmemory(0).Noa.ToInt64)
        ' Every call here returns True; the answer is carried in vol and over, and asking for
        ' exactly the free space is not over while one byte more is.
        Assert.True(MemoryDataEdit.CheckDataMemorySizeOver(free, vol, over))
        Assert.False(over)
        Assert.True(MemoryDataEdit.CheckDataMemorySizeOver(free + 1, vol, over))
        Assert.True(over)
        Assert.False(vol)
        ' A request larger than the whole block also sets vol.
        Assert.True(MemoryDataEdit.CheckDataMemorySizeOver(M_main.lmemoryspace + 1, vol, over))
        Assert.True(vol)
        ' MaxDataCount is the first group count reported as over.
        Assert.True(MemoryDataEdit.CheckGroupCountOver(MemoryDataEdit.MaxDataCount - 1, vol, over))
        Assert.False(over)
        Assert.True(MemoryDataEdit.CheckGroupCountOver(MemoryDataEdit.MaxDataCount, vol, over))
        Assert.True(over)
    End Sub

    <Fact>
    Public Sub StatusTxtFileOutput_WritesTheRecordOrReturnsErrorCodes()
        ' The LAN plotter stand-in answers from the record "<name>.status" beside the plotter's file.
        Dim dir = IO.Path.Combine(IO.Path.GetTempPath(), "p1st" & Guid.NewGuid().ToString("N"))
        ' The plotter file is dir/LAN/plotter1 and its record dir/LAN/plotter1.status; the text
        ' goes to dir/LANstatus.txt.
        Dim recPath = IO.Path.Combine(dir, "LAN", "plotter1.status"), path = IO.Path.Combine(dir, "LANstatus.txt")
        IO.Directory.CreateDirectory(IO.Path.Combine(dir, "LAN"))
        IO.File.WriteAllText(IO.Path.Combine(dir, "LAN", "plotter1"), "")
        ' Points the port lookup at this temporary folder.
        Environment.SetEnvironmentVariable("CAMLINK_PORT_DIR", dir)
        ' No record exists yet, so the status port cannot be opened.
        Assert.Equal(CLng(debug_m.ErrorCode.kStatusPortOpenErr), debug_m.StatusTxtFileOutput("plotter1", path))
        ' 988 bytes (indexes 0 to 987); byte 60 gets a mark to look for in the output.
        Dim rec(987) As Byte
        rec(60) = 7
        ' A record cut to 500 bytes gives kStatusGetErr instead.
        IO.File.WriteAllBytes(recPath, rec.Take(500).ToArray())
        Assert.Equal(CLng(debug_m.ErrorCode.kStatusGetErr), debug_m.StatusTxtFileOutput("plotter1", path))
        debug_m.LANPortCloseForStatus()
        IO.File.WriteAllBytes(recPath, rec)
        Assert.Equal(0L, debug_m.StatusTxtFileOutput("plotter1", path))
        ' The mark is found at the same offset in the output file.
        Assert.Equal(7, IO.File.ReadAllBytes(path)(60))
        IO.Directory.Delete(dir, True)
    End Sub

    <Fact>
    Public Sub Moves_GroupLinkCopyAndDelete()
        SmallDrawing()
        ' Group the loose square into a new group 2, as Ch_Group does.
        Dim gp As IntPtr, g As debug_m.M_GroupData
        g.Initialize()
        ' Creates group 2; its pointer comes back in gp.
        Assert.True(MemoryDataEdit.SetNewGroupData(2, gp, g))
        Dim sq = debug_m.GroupMims(Groups()(0))(0)
        ' The square's elements then carry group ID 2, as asserted below.
        Assert.True(MemoryDataEdit.moveMimDataToGroup(sq, 2))
        MemoryDataEdit.reSetGroupBoundingBox(gp)
        ' Group 0 keeps only the circle.
        Assert.Equal(1S, Groups()(0).uiCount)
        Assert.Equal(2S, debug_m.RdEle(debug_m.RdMim(sq).Lpstart).uiGroupID)
        ' A link copy shares the contours and is moved through its offset only.
        Dim cp As IntPtr
        ' Offset (20, 0), then moved by (0, 5): the square 0..10 gets right 10 + 20 = 30 and top
        ' 10 + 5 = 15.
        Assert.True(MemoryDataEdit.GroupPtrLinkCopy(gp, 20, 0, cp))
        Assert.True(MemoryDataEdit.moveGroupPos(cp, 0, 5))
        Dim c = debug_m.RdGrp(cp)
        Assert.Equal(debug_m.RdGrp(gp).Lpstart, c.Lpstart)
        ' The next ID after 0, 1 and 2.
        Assert.Equal(3S, c.uiGroupID)
        Assert.Equal(30.0F, c.Bounds.rectRight)
        Assert.Equal(15.0F, c.Bounds.Top)
        Assert.Equal(1S, debug_m.RdGrp(gp).LinkCopyCount)
        ' Deleting the copy leaves the source's contours on their layer.
        Assert.True(MemoryDataEdit.DeleteGroupData(cp, 0))
        Assert.Equal(0S, debug_m.RdGrp(gp).LinkCopyCount)
        ' The shared square stays on layer 0: three contours as before.
        Assert.Equal(3, debug_m.RdLay(debug_m.FindLayer(debug_m.Etmemory(0), 0)).dataCount)
    End Sub

    <Fact>
    Public Sub R12WithoutTables_IsReadWithItsThreeLayers()
        ' An R12 DXF without a TABLES section, read by the old-format reader.
        Dim f = Path.GetTempFileName()
        ' One token per line, so group codes and values alternate; $ACADVER AC1009 marks an R12
        ' file.
        File.WriteAllText(f, String.Join(vbCrLf, ("0 SECTION 2 HEADER 9 $ACADVER 1 AC1009 0 ENDSEC 0 SECTION 2 ENTITIES " &
            "0 LINE 8 A 10 10 20 10 30 0 11 40 21 10 31 0 0 LINE 8 A 10 40 20 10 30 0 11 40 21 30 31 0 " &
            "0 LINE 8 A 10 40 20 30 30 0 11 10 21 30 31 0 0 LINE 8 A 10 10 20 30 30 0 11 10 21 10 31 0 " &
            "0 CIRCLE 8 B 10 70 20 20 30 0 40 10 0 ARC 8 B 10 100 20 20 30 0 40 8 50 0 51 180 " &
            "0 POLYLINE 8 C 66 1 10 0 20 0 30 0 70 0 0 VERTEX 8 C 10 10 20 50 30 0 0 VERTEX 8 C 10 30 20 60 30 0 " &
            "0 VERTEX 8 C 10 50 20 50 30 0 0 VERTEX 8 C 10 70 20 60 30 0 0 SEQEND 8 C 0 ENDSEC 0 EOF").Split(" "c)) & vbCrLf)
        Assert.True((New DXFBase).dxfreadOld(f))
        File.Delete(f)
        ' Every one of the iReadcount elements is chained and carries the index of its layer's name.
        Dim names As New List(Of String)
        Dim p = debug_m.Etmemory(0).Sof
        For i = 1 To DXF_m.iReadcount
            Dim e = debug_m.RdEle(p)
            ' Each layer ID must index into DXFreadL.
            Assert.InRange(e.uiLayerID, 0S, CShort(M_main.DXFreadL.Length - 1))
            names.Add(M_main.DXFreadL(e.uiLayerID).Name)
            p = e.Lpafter
        Next
        ' Four lines on A, circle and arc on B, and the polyline's four vertices giving three
        ' segments on C: nine elements.
        Assert.Equal("AAAABBCCC", String.Concat(names))
    End Sub

    <Fact>
    Public Sub ClosedLwPolylineWithLinetypeGenerationFlag_IsReadClosed()
        ' Flag 129 is closed (1) plus linetype generation (128): four sides, the last back to the start.
        Dim f = Path.GetTempFileName()
        ' Group 90 gives 4 vertices, 70 the flags; the vertices are (10,10), (40,10), (40,30),
        ' (10,30).
        File.WriteAllText(f, String.Join(vbCrLf, ("0 SECTION 2 ENTITIES 0 LWPOLYLINE 8 A 90 4 70 129 " &
            "10 10 20 10 10 40 20 10 10 40 20 30 10 10 20 30 0 ENDSEC 0 EOF").Split(" "c)) & vbCrLf)
        Assert.True((New DXFBase).dxfreadOld(f))
        File.Delete(f)
        ' Closed adds a side from (10,30) back to (10,10): 4 elements where open would give 3.
        Assert.Equal(4, DXF_m.iReadcount)
    End Sub

    <Fact>
    Public Sub AshuDxfRead_LeavesTheFileAsItWasWhenALineCannotBeRead()
        ' The third line should be a group code; the copy stops there and must not replace the file.
        Dim f = Path.GetTempFileName()
        Dim text = String.Join(vbCrLf, {"   0", "SECTION", "   x", "ENTITIES", "   0", "ENDSEC", "   0", "EOF"}) & vbCrLf
        File.WriteAllText(f, text)
        Assert.False(DXF_m.AshuDxfRead(f))
        ' The text read back must equal what was written.
        Assert.Equal(text, File.ReadAllText(f))
        File.Delete(f)
    End Sub

    <Fact>
    Public Sub R12TextOfAPercentSign_IsReadWithTheDrawing()
        Dim f = Path.GetTempFileName()
        File.WriteAllText(f, String.Join(vbCrLf, ("0 SECTION 2 HEADER 9 $ACADVER 1 AC1009 0 ENDSEC 0 SECTION 2 ENTITIES " &
            "0 TEXT 8 A 10 10 20 20 30 0 40 5 1 % 0 LINE 8 A 10 10 20 10 30 0 11 40 21 10 31 0 0 ENDSEC 0 EOF").Split(" "c)) & vbCrLf)
        DXF_m.NextData = True       ' a failed read then returns False without its message box
        Try
            Assert.True((New DXFBase).dxfreadOld(f))
        Finally
            ' Runs even when the assert fails, so later tests get the flag back at False and no
            ' file is left.
            DXF_m.NextData = False
            File.Delete(f)
        End Try
        ' The text and the line.
        Assert.Equal(2, DXF_m.iReadcount)
        Assert.Contains(M_main.DxfText, Function(t) t.McamText = "%")
    End Sub

    <Fact>
    Public Sub MText_KeepsItsPlainSemicolon()
        ' The library reader's MTEXT content: a font code (cut whole) and a plain semicolon (kept).
        Dim getText = GetType(NetDxfSection).GetMethod("GetText", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        ' The font code up to its semicolon is cut together with the braces; the semicolon between
        ' A and B stays.
        Assert.Equal("A;B", getText.Invoke(New NetDxfSection, {"{\fArial;A;B}", True}))
    End Sub

    <Fact>
    Public Sub ColourRead_IntoADrawingWithALayer_GivesEachNewLayerItsOwnName()
        ' Read layers 0 and 1 are both used; the drawing already has layer "A".
        Dim layer As debug_m.LayerTable
        layer.Initialize()
        layer.layerName = "A"
        debug_m.layerTableData.Clear()
        debug_m.layerTableData.Add(New List(Of debug_m.LayerTable) From {layer})
        ' Two read layers, indexes 0 and 1.
        M_main.DXFreadL = New M_main.DXFLayer(1) {}
        ' Slot 0 is left empty; the elements in slots 1 and 2 use read layers 0 and 1.
        debug_m.ReadEleData = {Nothing, New debug_m.DataElement With {.uiLayerID = 0}, New debug_m.DataElement With {.uiLayerID = 1}}
        M_main.INIFileData.DXF.DXFReadType = 1
        Try
            Assert.True(LayerDataEdit.SetReadLayerDataSetIndex())
        Finally
            ' Put back so later tests read with type 0.
            M_main.INIFileData.DXF.DXFReadType = 0
        End Try
        Assert.NotEqual(M_main.DXFreadL(0).Name, M_main.DXFreadL(1).Name)
    End Sub

    <Fact>
    Public Sub LibrarySpline_IsPickedAtItsEndPoint()
        ' A cubic spline from (10,10) to (50,10) on layer 0, read by the library reader into line pieces.
        Dim f = Path.GetTempFileName()
        ' Degree 3 (71), knots 0,0,0,0,1,1,1,1 and four control points: a clamped cubic that
        ' starts at the first control point (10,10) and ends at the last (50,10).
        File.WriteAllText(f, String.Join(vbCrLf, ("0 SECTION 2 ENTITIES 0 SPLINE 8 0 71 3 40 0 40 0 40 0 40 0 40 1 40 1 40 1 40 1 " &
            "10 10 20 10 30 0 10 20 20 30 30 0 10 40 20 30 30 0 10 50 20 10 30 0 0 ENDSEC 0 EOF").Split(" "c)) & vbCrLf)
        Dim doc = netDxf.DxfDocument.Load(f)
        File.Delete(f)
        M_main.DXFreadL = {New M_main.DXFLayer With {.Name = "0"}}
        DXF_m.Databuff1 = Nothing
        ' The library's blocks are read with the model space named, giving line pieces from Sof
        ' on.
        Assert.True((New NetDxfSection).Dxf_E_Read(doc.Blocks.Items.ToList(), netDxf.Blocks.Block.ModelSpace.Name))
        debug_m.layerTableData.Clear()
        debug_m.layerTableData.Add(New List(Of debug_m.LayerTable) From {New debug_m.LayerTable With {.show = True}})
        Dim m As debug_m.M_MinData
        m.Initialize()
        ' A contour set up by hand over every piece read.
        m.Lpstart = debug_m.Etmemory(0).Sof : m.uiCount = DXF_m.iReadcount
        debug_m.E_Groupdata = Nothing
        M_main.SsRitu = 1 : Draw_m.SelectGosa = 1
        Draw_m.SelDownx = 50 : Draw_m.SelDowny = 10
        ' A nonzero pointer means the click at the curve's end point picked it.
        Assert.NotEqual(IntPtr.Zero, Draw_m.SMimSelect(m))
    End Sub
End Class

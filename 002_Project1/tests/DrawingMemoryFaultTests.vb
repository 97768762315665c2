Imports Project1

''' <summary>
''' Faults of issue 17 met on small hand-made drawings: an R12 DXF without a TABLES section read
''' by the old-format reader, and the per-layer plot of shapes of two layers grouped together.
''' </summary>
Public Class DrawingMemoryFaultTests
    Implements IDisposable

    Private ReadOnly portDir As String = Path.Combine(Path.GetTempPath(), "p1mem" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(portDir)
        ReDim debug_m.Etmemory(0)
        ReDim M_main.jele3(0)
        M_main.jele3(0).Initialize()
        debug_m.Eizumenid = 0
        M_main.InitializeINIFileData()
        M_main.First_M_set(debug_m.GlobalAlloc(&H40, &H1000000), &H1000000)
        debug_m.Etmemory(0).SamePointWidth = 0.01
        M_main.jele3(0).First_Read = False
        DXF_m.iReadcount = 0
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        debug_m.GlobalFree(debug_m.Etmemory(0).Som)
        Directory.Delete(portDir, True)
    End Sub

    <Fact>
    Public Sub R12WithoutTables_IsReadWithItsThreeLayers()
        Dim f = Path.Combine(portDir, "r12.dxf")
        File.WriteAllText(f, String.Join(vbCrLf, ("0 SECTION 2 HEADER 9 $ACADVER 1 AC1009 0 ENDSEC 0 SECTION 2 ENTITIES " &
            "0 LINE 8 A 10 10 20 10 30 0 11 40 21 10 31 0 0 LINE 8 A 10 40 20 10 30 0 11 40 21 30 31 0 " &
            "0 LINE 8 A 10 40 20 30 30 0 11 10 21 30 31 0 0 LINE 8 A 10 10 20 30 30 0 11 10 21 10 31 0 " &
            "0 CIRCLE 8 B 10 70 20 20 30 0 40 10 0 ARC 8 B 10 100 20 20 30 0 40 8 50 0 51 180 " &
            "0 POLYLINE 8 C 66 1 10 0 20 0 30 0 70 0 0 VERTEX 8 C 10 10 20 50 30 0 0 VERTEX 8 C 10 30 20 60 30 0 " &
            "0 VERTEX 8 C 10 50 20 50 30 0 0 VERTEX 8 C 10 70 20 60 30 0 0 SEQEND 8 C 0 ENDSEC 0 EOF").Split(" "c)) & vbCrLf)
        Assert.True((New DXFBase).dxfreadOld(f))
        ' Every one of the iReadcount elements is chained and carries the index of its layer's name.
        Dim names As New List(Of String)
        Dim p = debug_m.Etmemory(0).Sof
        For i = 1 To DXF_m.iReadcount
            Dim e = debug_m.RdEle(p)
            Assert.InRange(e.uiLayerID, 0S, CShort(M_main.DXFreadL.Length - 1))
            names.Add(M_main.DXFreadL(e.uiLayerID).Name)
            p = e.Lpafter
        Next
        Assert.Equal("AAAABBCCC", String.Concat(names))
    End Sub

    <Fact>
    Public Sub ShapesOfTwoLayersGrouped_ArePlottedLayerByLayerWholeInTheOutputOrderSet()
        ' The serial stand-in: port COM1 is the file COM1 in CAMLINK_PORT_DIR.
        Dim plt = Path.Combine(portDir, "COM1")
        File.WriteAllText(plt, "")
        Environment.SetEnvironmentVariable("CAMLINK_PORT_DIR", portDir)
        M_main.InitializeCFGFileData()
        M_main.CFGFileRead("HPGL")
        M_main.INIFileData.Plotter.UsePlotter = "HPGL"
        M_main.INIFileData.Communication.PortType = "Serial"
        M_main.INIFileData.Communication.PortName = "COM1"
        M_main.INIFileData.Communication.Baudrate = 9600
        M_main.INIFileData.Communication.DataBit = 8
        ' Layer 0 (CUT): a 20 mm square at (10, 10); layer 1 (PEN): a circle of radius 10 at (70, 20)
        ' and a line from (60, 50) to (80, 50). Both layers are output with the comment condition.
        debug_m.layerTableData.Clear()
        debug_m.layerTableData.Add(New List(Of debug_m.LayerTable))
        For Each id As Short In {0S, 1S}
            Dim l As debug_m.LayerTable
            l.Initialize()
            l.layerID = id : l.output = True : l.conditionID = -2
            debug_m.layerTableData(0).Add(l)
        Next
        For Each p In {({1, 10, 10, 30, 10, 0}), ({1, 30, 10, 30, 30, 0}), ({1, 30, 30, 10, 30, 0}), ({1, 10, 30, 10, 10, 0}), ({3, 70, 20, 0, 0, 1}), ({1, 60, 50, 80, 50, 1})}
            Dim e As debug_m.DataElement
            e.Initialize()
            e.uiType = p(0) : e.X1 = p(1) : e.Y1 = p(2) : e.X2 = p(3) : e.Y2 = p(4) : e.uiLayerID = p(5)
            If e.uiType = 3 Then e.angle = 10
            DXF_m.Databuff1 = e
            DXF_m.Mmove.ak()
        Next
        Assert.True(debug_m.SortData(debug_m.Etmemory(0), debug_m.Etmemory(0).Sof, DXF_m.iReadcount))
        ' Grouped as Ch_Group does: a new group, then each contour moved into it.
        Dim gp As IntPtr, g As debug_m.M_GroupData
        g.Initialize()
        Assert.True(MemoryDataEdit.SetNewGroupData(1, gp, g))
        For Each mp In debug_m.GroupMims(debug_m.RdGrp(debug_m.FindGroup(debug_m.Etmemory(0), 0)))
            Assert.True(MemoryDataEdit.moveMimDataToGroup(mp, 1))
        Next
        ' Output order line, circle, square, set as SetPointer.Edit_Exe does: each slot keeps its
        ' links and takes the content picked for it, marked; the plotter menu then runs OrderInit.
        Dim slots = debug_m.GroupMims(debug_m.RdGrp(gp))
        Dim picked = {slots(2), slots(1), slots(0)}.Select(Function(x) debug_m.RdMim(x)).ToList()
        For i = 0 To 2
            Dim keep = debug_m.RdMim(slots(i)), m = picked(i)
            m.OrderChanged = 1 : m.LpBefore = keep.LpBefore : m.Lpafter = keep.Lpafter
            m.lpLayerPrev = keep.lpLayerPrev : m.lpLayerNext = keep.lpLayerNext
            debug_m.WrMim(slots(i), m)
        Next
        debug_m.OrderInit(debug_m.Etmemory(0))
        PlotModule.InitPlot()
        PlotModule.EfFile = False
        PlotModule.EfPlotterInitComp = False
        Assert.True(PlotModule.OutPlotByLayer())
        PlotModule.PlotAfter()
        Dim cmds = File.ReadAllText(plt).Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
        ' The square's corner (30, 30) mm; then the line's end (80, 50) mm before the circle about
        ' (70, 20) mm; at 0.025 mm a unit.
        Assert.Contains("PD 1200, 1200", cmds)
        Assert.InRange(Array.IndexOf(cmds, "PD 3200, 2000"), 0, Array.IndexOf(cmds, "AA 2800, 800, 360") - 1)
    End Sub
End Class

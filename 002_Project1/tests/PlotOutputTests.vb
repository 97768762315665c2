Imports Project1

''' <summary>
''' Plotter output (OutPlot through the serial stand-in, whose port is a file, with the HPGL machine's [Command] templates) on a small
''' drawing, and the cut preview passes read back from that file through MgDataAccess.
''' </summary>
Public Class PlotOutputTests
    Implements IDisposable

    Private ReadOnly portDir As String = Path.Combine(Path.GetTempPath(), "p1plot" & Guid.NewGuid().ToString("N"))
    Private ReadOnly pltPath As String = Path.Combine(portDir, "COM1")

    Public Sub New()
        ' The serial stand-in: port COM1 is the file COM1 in CAMLINK_PORT_DIR.
        Directory.CreateDirectory(portDir)
        File.WriteAllText(pltPath, "")
        Environment.SetEnvironmentVariable("CAMLINK_PORT_DIR", portDir)
        ReDim debug_m.Etmemory(0)
        ReDim M_main.jele3(0)
        M_main.jele3(0).Initialize()
        debug_m.Eizumenid = 0
        M_main.First_M_set(debug_m.GlobalAlloc(debug_m.GMEM_ZEROINIT, M_main.lmemoryspace), M_main.lmemoryspace)
        debug_m.Etmemory(0).SamePointWidth = 0.01
        M_main.jele3(0).First_Read = False
        DXF_m.iReadcount = 0
        M_main.InitializeINIFileData()
        M_main.InitializeCFGFileData()
        M_main.CFGFileRead("HPGL")
        M_main.INIFileData.Plotter.UsePlotter = "HPGL"
        M_main.INIFileData.Communication.PortType = "Serial"
        M_main.INIFileData.Communication.PortName = "COM1"
        M_main.INIFileData.Communication.Baudrate = 9600
        M_main.INIFileData.Communication.DataBit = 8
        Dim layer As debug_m.LayerTable
        layer.Initialize()
        debug_m.layerTableData.Clear()
        debug_m.layerTableData.Add(New List(Of debug_m.LayerTable) From {layer})
        ' A 20 mm square at (10, 10), one contour of four lines.
        ReadElements(0, {1, 10, 10, 30, 10, 0}, {1, 30, 10, 30, 30, 0}, {1, 30, 30, 10, 30, 0}, {1, 10, 30, 10, 10, 0})
        Assert.True(debug_m.SortData(debug_m.Etmemory(0), debug_m.Etmemory(0).Sof, DXF_m.iReadcount))
    End Sub

    ''' <summary>Reads elements into drawing memory as the DXF reader does. Each row is (type, x1, y1, x2, y2, layer);
    ''' a circle (type 3) gets circleRadius.</summary>
    Friend Shared Sub ReadElements(circleRadius As Single, ParamArray rows As Integer()())
        For Each p In rows
            Dim e As debug_m.DataElement
            e.Initialize()
            e.uiType = p(0) : e.X1 = p(1) : e.Y1 = p(2) : e.X2 = p(3) : e.Y2 = p(4) : e.uiLayerID = p(5)
            If e.uiType = 3 Then e.angle = circleRadius
            DXF_m.Databuff1 = e
            DXF_m.Mmove.ak()
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        debug_m.GlobalFree(debug_m.Etmemory(0).Som)
        Directory.Delete(portDir, True)
    End Sub

    Private Function PlotToFile() As String()
        PlotModule.NowCondition(0) = New PlotModule.CUTCONDITION_grdJoken With {.Press = 10, .Number = 1, .PenNo = 1, .Speed = 10}
        PlotModule.NowCondition(1) = New PlotModule.CUTCONDITION_grdJoken
        Return Plot(AddressOf PlotModule.OutPlot)
    End Function

    ''' <summary>Runs one plot output into the port file and returns its commands.</summary>
    Private Function Plot(output As Func(Of Boolean)) As String()
        PlotModule.InitPlot()
        PlotModule.EfFile = False
        PlotModule.EfPlotterInitComp = False
        Assert.True(output())
        PlotModule.PlotAfter()
        Return File.ReadAllText(pltPath).Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    ''' <summary>Frees the square's memory and starts an empty block: no shapes and no layer chain.</summary>
    Private Shared Sub FreshMemory()
        debug_m.GlobalFree(debug_m.Etmemory(0).Som)
        M_main.First_M_set(debug_m.GlobalAlloc(debug_m.GMEM_ZEROINIT, M_main.lmemoryspace), M_main.lmemoryspace)
        debug_m.Etmemory(0).Sol = IntPtr.Zero : debug_m.Etmemory(0).Bol = IntPtr.Zero : debug_m.Etmemory(0).LayerCnt = 0
        debug_m.Etmemory(0).SamePointWidth = 0.01
        DXF_m.iReadcount = 0
    End Sub

    <Fact>
    Public Sub OutPlot_ToSerialPort_SendsTheTemplatesWithTheDrawingsCoordinates()
        Dim lines = PlotToFile()
        Assert.Equal("IN", lines.First())
        ' 0.025 mm pitch: 10 mm is 400 plotter units.
        Dim i = Array.IndexOf(lines, "PU 400, 400")
        Assert.Equal({"PD 1200, 400", "PD 1200, 1200", "PD 400, 1200", "PD 400, 400"}, lines.Skip(i + 1).Take(4))
        Assert.Equal({"PU", "SP0"}, lines.Skip(lines.Length - 2))
    End Sub

    <Fact>
    Public Sub OutPlot_AllPen_WithToolNumbers_PressesWithThePensSlot()
        ' Tools chosen by number; the pen (9001) sits in slot 2.
        M_main.CFGFileData.Tool.ToolNameSelect = False
        M_main.INIFileData.Plotter.Tool(1) = 9001
        Dim tools = PlotModule.EiTool
        PlotModule.EiTool = {1S, 9001S, 1S, 1S, 1S, 1S}
        M_main.INIFileData.OutputSetting.AllPenOutputPress = 50
        PlotModule.EfAllPen = True
        Try
            Dim lines = PlotToFile()
            Assert.Contains("SP2", lines)
            Assert.Contains("FS 50,2", lines)
        Finally
            PlotModule.EfAllPen = False
            PlotModule.EiTool = tools
        End Try
    End Sub

    <Fact>
    Public Sub OutPlot_Comment_IsDrawnWithThePenAboveItsInsertionPoint_InClosedOutlines()
        ' A comment element's X1/Y1 is its insertion point; the screen (Draw1) draws the line above it.
        FreshMemory()
        M_main.DxfText = {New M_main.TextDataType With {.McamText = "AB"}}
        Dim e As debug_m.DataElement
        e.Initialize()
        e.uiType = 7 : e.X1 = 10 : e.Y1 = 10 : e.X2 = 4 : e.Y2 = 8 : e.TextIndex = 0
        DXF_m.Databuff1 = e
        DXF_m.Mmove.ak()
        Assert.True(debug_m.SortData(debug_m.Etmemory(0), debug_m.Etmemory(0).Sof, DXF_m.iReadcount))
        ' Its layer is output with the comment condition, as a comment layer is.
        Dim l = debug_m.layerTableData(0)(0)
        l.output = True : l.conditionID = -2
        debug_m.layerTableData(0)(0) = l
        Dim cmds = Plot(AddressOf PlotModule.OutPlotByLayer)
        Assert.Contains("SP" & M_main.CFGFileData.Tool.ToolData.First(Function(t) t.Name = 9001).SPID, cmds)
        Dim ys = cmds.Where(Function(c) c.StartsWith("PD ")).Select(Function(c) Val(c.Split(","c)(1))).ToList()
        ' Capitals 8 mm high text are about 0.725 of it (5.8 mm = 232 units), above the insertion point (400).
        Assert.InRange(ys.Min(), 400, 720)
        Assert.InRange(ys.Max() - ys.Min(), 224, 240)
        ' Each outline (MOVE, bare PD, then lines to the bare PU) ends where it began.
        For k = 1 To cmds.Length - 1
            If cmds(k) = "PD" Then Assert.Equal(cmds(k - 1).Substring(2), cmds(Array.IndexOf(cmds, "PU", k) - 1).Substring(2))
        Next
    End Sub

    <Fact>
    Public Sub ComOpen_MissingPort_GivesNoHandle()
        Assert.Equal(IntPtr.Zero, PlotModule.ComOpen("COM7"))
    End Sub

    <Fact>
    Public Sub CutPreview_ReadsTheSquareBackAsOneClosedPass()
        PlotToFile()
        EditCutPreviewData.CutPreviewSizeWidth = 100
        EditCutPreviewData.CutPreviewSizeHeight = 100
        Assert.True(EditCutPreviewData.CutCommandImportExport(pltPath, EditCutPreviewData.CutPreviewType_Plot, False))
        Dim pass = Assert.Single(EditCutPreviewData.PlotPathElementList)
        Assert.True(pass.bClosed)
        Assert.Equal(5L, pass.lCount)
    End Sub

    <Fact>
    Public Sub ShapesOfTwoLayersGrouped_ArePlottedLayerByLayerWholeInTheOutputOrderSet()
        ' Shapes of two layers grouped together, on a fresh memory block.
        FreshMemory()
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
        ReadElements(10, {1, 10, 10, 30, 10, 0}, {1, 30, 10, 30, 30, 0}, {1, 30, 30, 10, 30, 0}, {1, 10, 30, 10, 10, 0}, {3, 70, 20, 0, 0, 1}, {1, 60, 50, 80, 50, 1})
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
        Dim cmds = Plot(AddressOf PlotModule.OutPlotByLayer)
        ' The square's corner (30, 30) mm; then the line's end (80, 50) mm before the circle about
        ' (70, 20) mm; at 0.025 mm a unit.
        Assert.Contains("PD 1200, 1200", cmds)
        Assert.InRange(Array.IndexOf(cmds, "PD 3200, 2000"), 0, Array.IndexOf(cmds, "AA 2800, 800, 360") - 1)
    End Sub
End Class

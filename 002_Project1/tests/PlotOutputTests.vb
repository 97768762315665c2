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
        M_main.First_M_set(debug_m.GlobalAlloc(&H40, &H1000000), &H1000000)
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
        For Each p In {({10, 10, 30, 10}), ({30, 10, 30, 30}), ({30, 30, 10, 30}), ({10, 30, 10, 10})}
            Dim e As debug_m.DataElement
            e.Initialize()
            e.uiType = 1 : e.X1 = p(0) : e.Y1 = p(1) : e.X2 = p(2) : e.Y2 = p(3)
            DXF_m.Databuff1 = e
            DXF_m.Mmove.ak()
        Next
        Assert.True(debug_m.SortData(debug_m.Etmemory(0), debug_m.Etmemory(0).Sof, DXF_m.iReadcount))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        debug_m.GlobalFree(debug_m.Etmemory(0).Som)
        Directory.Delete(portDir, True)
    End Sub

    Private Function PlotToFile() As String()
        PlotModule.NowCondition(0) = New PlotModule.CUTCONDITION_grdJoken With {.Press = 10, .Number = 1, .PenNo = 1, .Speed = 10}
        PlotModule.NowCondition(1) = New PlotModule.CUTCONDITION_grdJoken
        PlotModule.InitPlot()
        PlotModule.EfFile = False
        PlotModule.EfPlotterInitComp = False
        Assert.True(PlotModule.OutPlot())
        PlotModule.PlotAfter()
        Return File.ReadAllText(pltPath).Split({";"c}, StringSplitOptions.RemoveEmptyEntries)
    End Function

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
    Public Sub OutPlot_Comment_IsDrawnAboveItsInsertionPoint()
        ' A comment element's X1/Y1 is its insertion point; the screen (Draw1) draws the line above it.
        debug_m.GlobalFree(debug_m.Etmemory(0).Som)
        M_main.First_M_set(debug_m.GlobalAlloc(&H40, &H1000000), &H1000000)
        debug_m.Etmemory(0).SamePointWidth = 0.01
        DXF_m.iReadcount = 0
        M_main.DxfText = {New M_main.TextDataType With {.McamText = "A"}}
        Dim e As debug_m.DataElement
        e.Initialize()
        e.uiType = 7 : e.X1 = 10 : e.Y1 = 10 : e.X2 = 2.5 : e.Y2 = 5 : e.TextIndex = 0
        DXF_m.Databuff1 = e
        DXF_m.Mmove.ak()
        Assert.True(debug_m.SortData(debug_m.Etmemory(0), debug_m.Etmemory(0).Sof, DXF_m.iReadcount))
        Dim ys = PlotToFile().Where(Function(c) c.StartsWith("PD ")).Select(Function(c) Val(c.Split(","c)(1))).ToList()
        ' Between the insertion point (10 mm = 400 units) and the text height above it.
        Assert.InRange(ys.Min(), 400, 600)
        Assert.InRange(ys.Max(), 400, 600)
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
End Class

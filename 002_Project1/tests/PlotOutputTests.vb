Imports Project1

''' <summary>
''' Plotter output to file (OutPlot with the HPGL machine's [Command] templates) on a small
''' drawing, and the cut preview passes read back from that file through MgDataAccess.
''' </summary>
Public Class PlotOutputTests
    Implements IDisposable

    Private ReadOnly pltPath As String = Path.GetTempFileName()

    Public Sub New()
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
        File.Delete(pltPath)
    End Sub

    Private Function PlotToFile() As String()
        PlotModule.NowCondition(0) = New PlotModule.CUTCONDITION_grdJoken With {.Press = 10, .Number = 1, .PenNo = 1, .Speed = 10}
        PlotModule.NowCondition(1) = New PlotModule.CUTCONDITION_grdJoken
        PlotModule.InitPlot()
        PlotModule.EfFile = True
        PlotModule.EfPlotterInitComp = False
        PlotModule.ElPltFile = FreeFile()
        FileOpen(PlotModule.ElPltFile, pltPath, OpenMode.Output)
        Assert.True(PlotModule.OutPlot())
        FileClose(PlotModule.ElPltFile)
        Return File.ReadAllLines(pltPath)
    End Function

    <Fact>
    Public Sub OutPlot_ToFile_SendsTheTemplatesWithTheDrawingsCoordinates()
        Dim lines = PlotToFile()
        Assert.Equal("IN;", lines.First())
        ' 0.025 mm pitch: 10 mm is 400 plotter units.
        Assert.Contains("PA 400, 400, 1200, 400;", lines)
        Assert.Equal("PU;SP0;", lines.Last())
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

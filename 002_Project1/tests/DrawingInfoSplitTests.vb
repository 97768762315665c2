Imports System.Windows.Forms
Imports Project1

''' <summary>
''' Runs in MenuEditTests (same start-up and drawing window). Drawing info on a drawing that has no
''' layer list yet, as File > New leaves it, and split closed shapes on a square followed in drawing
''' memory by a circle on another layer.
''' </summary>
Partial Public Class MenuEditTests
    <Fact>
    Public Sub DrawingInfoOnANewDrawing()
        ' An empty drawing with no layer list, as File > New leaves it.
        Dim id = debug_m.Eizumenid
        M_main.First_M_set(debug_m.Etmemory(id).Som, M_main.lmemoryspace)
        Dim layers = debug_m.layerTableData(id)
        debug_m.layerTableData.RemoveAt(id)
        Dim shown As String = Nothing
        Using tm As New Timer With {.Interval = 100}
            AddHandler tm.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.GetType().Name = "MessageBoxForm" Then
                                            shown = CStr(f.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(f))
                                            f.Close()
                                        End If
                                    Next
                                End Sub
            tm.Start()
            Try
                main.fig_config_menu.PerformClick()
            Finally
                debug_m.layerTableData.Insert(id, layers)
            End Try
        End Using
        Assert.Contains(Project1.My.Resources.str1473 & " 0", shown)
    End Sub

    <Fact>
    Public Sub SplitSquareLeavesTheNextShapesLayer()
        ' The square on layer 0, then a circle on layer 1 right after it in drawing memory.
        Dim id = debug_m.Eizumenid
        M_main.First_M_set(debug_m.Etmemory(id).Som, M_main.lmemoryspace)
        debug_m.Etmemory(id).Sol = IntPtr.Zero : debug_m.Etmemory(id).Bol = IntPtr.Zero : debug_m.Etmemory(id).LayerCnt = 0
        M_main.SHape_Adrs = debug_m.Etmemory(id).Noa
        DXF_m.iReadcount = 0
        PlotOutputTests.ReadElements(5, {1, 0, 0, 10, 0, 0}, {1, 10, 0, 10, 10, 0}, {1, 10, 10, 0, 10, 0}, {1, 0, 10, 0, 0, 0}, {3, 40, 5, 0, 0, 1})
        Assert.True(debug_m.SortData(debug_m.Etmemory(id), M_main.SHape_Adrs, DXF_m.iReadcount))
        Edit_m.GlobalIni()
        Click(5, 0)                 ' the square alone

        main.explode_out_menu.PerformClick()

        Dim t = debug_m.Etmemory(id)
        Dim eles = debug_m.AllGroups(t).SelectMany(Function(g) debug_m.GroupMims(debug_m.RdGrp(g))).SelectMany(Function(m) debug_m.MimElements(debug_m.RdMim(m))).Select(Function(e) debug_m.RdEle(e)).ToList()
        Assert.Equal(4, eles.Where(Function(e) e.uiType = 1).Count(Function(e) e.uiLayerID = 0))
        Assert.Equal(1S, eles.Single(Function(e) e.uiType = 3).uiLayerID)
    End Sub
End Class

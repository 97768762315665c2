Imports System.Windows.Forms
Imports Project1

''' <summary>
''' The edit menu commands run through the program's own menu items (PerformClick) and the drawing
''' window's mouse handlers on a small drawing: a 10 mm square (4 lines) and one line, on layer 0.
''' Needs a display (xvfb-run) and HOME pointing at a scratch folder: the program starts as it does
''' for a user, with CAMLINK.INI written here beforehand.
''' </summary>
Public Class MenuEditTests
    ''' <summary>
    ''' Shared, so the program starts once for all tests of the class; each test then rebuilds only
    ''' the drawing.
    ''' </summary>
    Private Shared main As MDIForm1
    Private Shared fig As Form1

    Public Sub New()
        ' xUnit builds a new instance for each test; start-up runs only for the first.
        If main Is Nothing Then
            Dim dir = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "CAMLINK2")
            IO.Directory.CreateDirectory(dir)
            ' Written before the main form is first used, so start-up reads these plotter
            ' settings.
            IO.File.WriteAllText(IO.Path.Combine(dir, "CAMLINK.INI"), "[Plotter]" & vbLf & "UsePlotter=HPGL" & vbLf & "UserWidth=600" & vbLf & "UserHeight=400" & vbLf)
            main = Project1.My.MyProject.Forms.MDIForm1
            main.Show()                 ' start-up opens "Drawing 1" (create_file_menu)
            ' Messages are pumped until start-up opens the drawing for Eizumenid, for at most 20
            ' s.
            Dim waited = Stopwatch.StartNew()
            Do
                Application.DoEvents()
            Loop While M_main.UNewfig(debug_m.Eizumenid) Is Nothing AndAlso waited.ElapsedMilliseconds < 20000
            fig = M_main.UNewfig(debug_m.Eizumenid)
            ' Layer "0", marked working, is the layer the read elements use.
            LayerDataEdit.addLayerTable(debug_m.Eizumenid)
            Dim l As debug_m.LayerTable
            l.Initialize()
            l.layerName = "0" : l.working = True
            debug_m.layerTableData(debug_m.Eizumenid).Add(l)
        End If
        ' A fresh drawing for each test.
        Edit_m.GlobalIni()
        Dim id = debug_m.Eizumenid
        ' Copying a zero array clears the block in place, so the drawing keeps the same block
        ' address.
        Runtime.InteropServices.Marshal.Copy(New Byte(M_main.lmemoryspace - 1) {}, 0, debug_m.Etmemory(id).Som, M_main.lmemoryspace)
        M_main.First_M_set(debug_m.Etmemory(id).Som, M_main.lmemoryspace)
        debug_m.Etmemory(id).Sol = IntPtr.Zero : debug_m.Etmemory(id).Bol = IntPtr.Zero : debug_m.Etmemory(id).LayerCnt = 0
        M_main.jele3(id).AutoGroup = 0
        ' New elements are put at Noa, where SortData then starts.
        M_main.SHape_Adrs = debug_m.Etmemory(id).Noa
        DXF_m.iReadcount = 0
        ' The square 0..10 as four type-1 elements on layer 0, plus the line (30,0) to (50,0).
        PlotOutputTests.ReadElements(0, {1, 0, 0, 10, 0, 0}, {1, 10, 0, 10, 10, 0}, {1, 10, 10, 0, 10, 0}, {1, 0, 10, 0, 0, 0}, {1, 30, 0, 50, 0, 0})
        Assert.True(debug_m.SortData(debug_m.Etmemory(id), M_main.SHape_Adrs, DXF_m.iReadcount))
        M_main.SsRitu = 1 : M_main.jele3(id).NowRitu = 1
        ' Click converts with scale 1 and this 20 mm origin.
        M_main.jele3(id).Kitenx = 20 : M_main.jele3(id).Kiteny = 20
        ' Everything starts selected, so each command acts on both shapes.
        main.selectall_edit_menu.PerformClick()
    End Sub

    ''' <summary>Every live element as (x1, y1, x2, y2), in group order.</summary>
    Private Shared Function Lines() As List(Of Single())
        Dim r As New List(Of Single())
        For Each gp In debug_m.AllGroups(debug_m.Etmemory(debug_m.Eizumenid))
            Dim g = debug_m.RdGrp(gp)
            For Each mp In debug_m.GroupMims(g)
                For Each ep In debug_m.MimElements(debug_m.RdMim(mp))
                    Dim e = debug_m.RdEle(ep)
                    ' Element coordinates are relative to their group, so the group's offset is
                    ' added; link copies share elements and differ only by it.
                    r.Add({e.X1 + g.OfsetX, e.Y1 + g.OfsetY, e.X2 + g.OfsetX, e.Y2 + g.OfsetY})
                Next
            Next
        Next
        Return r
    End Function

    ''' <summary>A left click (press and release) at drawing coordinates x, y (mm, scale 1).</summary>
    Private Shared Sub Click(x As Single, y As Single)
        ' Window height in mm: screen Y grows downwards, drawing Y upwards.
        Dim h = VB6Compatibility.FromPixelsY(fig.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters)
        Dim px = CInt(VB6Compatibility.ToPixelsX(x + M_main.jele3(debug_m.Eizumenid).Kitenx, VB6Compatibility.ScaleMode.Millimeters))
        ' Click(0, 0) lands 20 mm from the left edge and h − 20 mm from the top.
        Dim py = CInt(VB6Compatibility.ToPixelsY(h - y - M_main.jele3(debug_m.Eizumenid).Kiteny, VB6Compatibility.ScaleMode.Millimeters))
        Dim a As New MouseEventArgs(MouseButtons.Left, 1, px, py, 0)
        fig.Form1_MouseDown(fig, a)
        ' MouseUp is private, so it is invoked by reflection with the same arguments.
        GetType(Form1).GetMethod("Form1_MouseUp", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(fig, {fig, a})
    End Sub

    Private Shared Sub Near(expected As Single, actual As Single)
        ' ±0.6 mm allows for rounding to whole pixels.
        Assert.InRange(actual, expected - 0.6F, expected + 0.6F)
    End Sub

    <Fact>
    Public Sub ExplodeThenGroup()
        main.explode_out_menu.PerformClick()
        Dim t = debug_m.Etmemory(debug_m.Eizumenid)
        Dim g0 = debug_m.GroupMims(debug_m.RdGrp(debug_m.FindGroup(t, 0)))
        ' Group 0 then has five one-element contours, the square split into its sides.
        Assert.Equal(5, g0.Count)
        Assert.All(g0, Sub(m) Assert.Equal(1S, debug_m.RdMim(m).uiCount))

        main.selectall_edit_menu.PerformClick()
        main.group_edit_menu.PerformClick()
        ' Only groups that still hold contours are kept.
        Dim groups = debug_m.AllGroups(debug_m.Etmemory(debug_m.Eizumenid)).Select(Function(p) debug_m.RdGrp(p)).Where(Function(g) g.uiCount > 0).ToList()
        Assert.Single(groups)
        Assert.NotEqual(0S, groups(0).uiGroupID)
        Assert.Equal(5, groups(0).uiCount)
    End Sub

    <Fact>
    Public Sub ExplodeKeepsTheAutoGroupSetting()
        M_main.HPGLJIKKOU = False
        M_main.jele3(debug_m.Eizumenid).AutoGroup = 1
        main.explode_out_menu.PerformClick()
        Assert.Equal(CByte(1), M_main.jele3(debug_m.Eizumenid).AutoGroup)
    End Sub

    <Fact>
    Public Sub MoveByBaseAndTargetClicks_ThenUndoRedo()
        main.move_edit_menu.PerformClick()
        ' H_flag is 3 while the move waits for its clicks, 0 once done.
        Assert.Equal(3.0F, fig.H_flag)
        Click(0, 0)
        Click(20, 5)
        Assert.Equal(0.0F, fig.H_flag)
        ' Base (0,0) to target (20,5) moves the square's first side to start at (20, 5).
        Near(20, Lines()(0)(0))
        Near(5, Lines()(0)(1))

        main.undo_edit_menu.PerformClick()
        Near(0, Lines()(0)(0))
        main.redo_edit_menu.PerformClick()
        Near(20, Lines()(0)(0))
    End Sub

    <Fact>
    Public Sub ScaleByBaseAndDistanceClick()
        main.enlarge_edit_menu.PerformClick()
        Click(0, 0)
        Click(20, 0)                ' 20 mm from the base point: factor 2
        Dim sq = Lines()
        Near(20, sq(0)(2))          ' (0,0)-(10,0) becomes (0,0)-(20,0)
        ' The right side (10,0) to (10,10) now ends at y 20.
        Near(20, sq(1)(3))
    End Sub

    <Fact>
    Public Sub LinkCopyThenUnlink()
        main.group_edit_menu.PerformClick()
        main.selectall_edit_menu.PerformClick()
        main.copy_edit_menu.PerformClick()
        Click(0, 0)
        Click(0, 30)
        Edit_m.GlobalIni()
        Dim t = debug_m.Etmemory(debug_m.Eizumenid)
        ' Exactly one group must name a link-copy source.
        Dim copy = debug_m.AllGroups(t).Select(Function(p) debug_m.RdGrp(p)).Single(Function(g) g.LinkCopySourceGroupID <> 0)
        Near(30, copy.OfsetY)
        ' Five lines from the source, five from the copy that shares them.
        Assert.Equal(10, Lines().Count)

        main.selectall_edit_menu.PerformClick()
        main.copyUnLink_edit_menu.PerformClick()
        Dim groups = debug_m.AllGroups(debug_m.Etmemory(debug_m.Eizumenid)).Select(Function(p) debug_m.RdGrp(p)).ToList()
        Assert.DoesNotContain(groups, Function(g) g.LinkCopySourceGroupID <> 0 Or g.LinkCopyCount <> 0)
        Near(40, Lines().Max(Function(l) l(1)))   ' the copy's own square, 30 mm up
    End Sub

    <Fact>
    Public Sub CutThenPaste()
        main.cut_edit_menu.PerformClick()
        Assert.Empty(Lines())
        main.past_edit_menu.PerformClick()
        Assert.Equal(5, Lines().Count)
    End Sub

    <Fact>
    Public Sub RotateByTypedAngle_KeepsTheSavedOffset()
        ' Set beforehand so the test can check the rotation leaves it alone.
        M_main.INIFileData.Other.OffsetSaveFlag = True
        M_main.INIFileData.Other.OffsetSaveX = 7
        M_main.INIFileData.Other.OffsetSaveY = 8
        main.rotate_move_edit_menu.PerformClick()
        Click(0, 0)                 ' base point; the angle is then typed in the coordinate dialog
        SettingsTests.RunDialog(Sub() Edit_m.E_DataEdit.ParamSet(),
            SettingsTests.OnTop(Of DataSet)(Sub(d)
                                                d.Text1.Text = "90"
                                                d.Command1.PerformClick()
                                            End Sub))
        Near(50, Lines().Max(Function(l) l(3)))   ' (30,0)-(50,0) turned to (0,30)-(0,50)
        Assert.True(M_main.INIFileData.Other.OffsetSaveFlag)
        Assert.Equal(7.0F, M_main.INIFileData.Other.OffsetSaveX)
        Assert.Equal(8.0F, M_main.INIFileData.Other.OffsetSaveY)
    End Sub
End Class

Imports System.Windows.Forms
Imports Project1

''' <summary>
''' Runs in MenuEditTests (same start-up and drawing: the 10 mm square and the line (30,0)-(50,0), all
''' selected): select all, mirror, move to layer and group each layer, double-line check. Their
''' dialogs and message boxes are answered by SettingsTests.RunDialog's steps.
''' </summary>
Partial Public Class MenuEditTests
    ''' <summary>A step that presses the button captioned text (Yes, No, OK) of the message box on top.</summary>
    Friend Shared Function Answer(text As String) As Func(Of Form, Boolean)
        Return Function(top As Form)
                   If top.GetType().Name <> "MessageBoxForm" Then Return False
                   Dim b = top.Controls.OfType(Of Button)().FirstOrDefault(Function(c) c.Text.Replace("&", "") = text)
                   If b Is Nothing Then Return False
                   top.BeginInvoke(Sub() b.PerformClick())
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub SelectAll_TakesEveryShapeOutsideAnEditMode()
        Edit_m.GlobalIni()
        main.selectall_edit_menu.PerformClick()
        Assert.Equal(2, Edit_m.SeekCount)

        ' During an edit mode it refuses with a message.
        main.move_edit_menu.PerformClick()
        SettingsTests.RunDialog(Sub() main.selectall_edit_menu.PerformClick(), Answer("OK"))
    End Sub

    <Fact>
    Public Sub Mirror_TurnsEachShapeOverInItsOwnBox()
        SettingsTests.RunDialog(Sub() main.mirror_edit_menu.PerformClick(),
            SettingsTests.OnTop(Of MirrorSetDlg)(Sub(d)
                                                     d.Option2.Checked = True
                                                     d.OKButton.PerformClick()
                                                 End Sub))
        ' The second button turns each shape over top to bottom in its own box: the square's bottom
        ' edge is now its top, the line stays where it was.
        Assert.Equal({0.0F, 10.0F, 10.0F, 10.0F}, Lines()(0))
        Assert.Equal({30.0F, 0.0F, 50.0F, 0.0F}, Lines()(4))
    End Sub

    <Fact>
    Public Sub MoveToLayer_ThenGroupEachLayer()
        Dim layer1 As debug_m.LayerTable
        layer1.Initialize()
        layer1.layerID = 1 : layer1.layerName = "1"
        debug_m.layerTableData(debug_m.Eizumenid).Add(layer1)
        LayerDataEdit.createLayerFromLayerID(1, debug_m.Eizumenid)     ' as LayerDialog's OK makes a new layer
        Try
            Edit_m.GlobalIni()
            Click(40, 0)                ' the line
            SettingsTests.RunDialog(Sub() main.LayerMove_edit_menu.PerformClick(),
                SettingsTests.OnTop(Of LayerMoveDialog)(Sub(d)
                                                            d.ComboBox_LayerName.SelectedIndex = 1
                                                            d.Button_OK.PerformClick()
                                                        End Sub))
            Edit_m.GlobalIni()
            SettingsTests.RunDialog(Sub() main.LayerGroup_edit_menu.PerformClick(), Answer("Yes"))
            Dim groups = debug_m.AllGroups(debug_m.Etmemory(debug_m.Eizumenid)).Select(Function(p) debug_m.RdGrp(p)).Where(Function(g) g.uiCount > 0).ToList()
            Assert.Equal(2, groups.Count)
            Assert.DoesNotContain(groups, Function(g) g.uiGroupID = 0)
            Dim layers = groups.Select(Function(g) debug_m.RdEle(debug_m.RdMim(g.Lpstart).Lpstart).uiLayerID).ToList()
            Assert.Equal({0S, 1S}, layers.OrderBy(Function(l) l))
        Finally
            debug_m.layerTableData(debug_m.Eizumenid).RemoveAt(1)
        End Try
    End Sub

    <Fact>
    Public Sub DoubleLineCheck_DeletesTheCopiesLaidOnTop()
        main.wincopy_edit_menu.PerformClick()
        main.past_edit_menu.PerformClick()
        Assert.Equal(10, Lines().Count)
        SettingsTests.RunDialog(Sub() main.DoubleLine_edit_menu.PerformClick(), Answer("Yes"))
        Assert.Equal(5, Lines().Count)

        SettingsTests.RunDialog(Sub() main.DoubleLine_edit_menu.PerformClick(), Answer("OK"))
        Assert.Equal(5, Lines().Count)
    End Sub

    <Fact>
    Public Sub ClickOnASplinesLastPoint_PicksIt()
        ' A spline as stored: an opening marker (type 6, angle = number of pieces), its pieces
        ' (type 5) through (10,10), (20,20), (30,10), (40,20), then the closing marker.
        Dim pts = {10, 10, 20, 20, 30, 10, 40, 20}
        Dim size = Runtime.InteropServices.Marshal.SizeOf(GetType(debug_m.DataElement))
        Dim block = debug_m.GlobalAlloc(debug_m.GMEM_ZEROINIT, size * 5)
        Try
            For k = 0 To 4
                Dim e As debug_m.DataElement
                e.Initialize()
                e.uiType = If(k = 0 OrElse k = 4, 6S, 5S)
                If k = 0 Then e.angle = 3
                If e.uiType = 5 Then e.X1 = pts(2 * k - 2) : e.Y1 = pts(2 * k - 1) : e.X2 = pts(2 * k) : e.Y2 = pts(2 * k + 1)
                e.Lpafter = block + size * (k + 1)
                debug_m.SetElementWrapper(block + size * k, e)
            Next
            Dim m As debug_m.M_MinData
            m.Initialize()
            m.Lpstart = block : m.uiCount = 5
            debug_m.E_Groupdata = Nothing
            Draw_m.SelectGosa = 2
            Draw_m.SelDownx = 40 : Draw_m.SelDowny = 20
            Assert.NotEqual(IntPtr.Zero, Draw_m.SMimSelect(m))
        Finally
            debug_m.GlobalFree(block)
        End Try
    End Sub
End Class

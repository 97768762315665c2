Imports Project1

''' <summary>
''' Runs in MenuEditTests (same start-up and drawing, scale 1, origin at 20, 20 mm): the view menu's
''' zoom, fit, pan and grid.
''' </summary>
Partial Public Class MenuEditTests
    <Fact>
    Public Sub ZoomInByClick_FitDrawingAndWorkArea_Pan()
        ' Eizumenid selects the open drawing's entry in jele3. Its Kitenx and Kiteny are the
        ' origin that the pan commands move.
        Dim id = debug_m.Eizumenid
        main.zoomup_view_menu.PerformClick()
        ' In zoom-in mode, the click at 5, 5 mm applies the zoom. It takes SsRitu from the scale
        ' of 1 to 0.5, so on-screen size is drawing size divided by SsRitu.
        Click(5, 5)
        Assert.Equal(0.5F, M_main.SsRitu)

        main.all_view_menu.PerformClick()
        Dim fit = M_main.SsRitu
        ' The drawing (50 mm wide, fitted with a 5 mm margin) now spans most of the window's width.
        Dim w = VB6Compatibility.FromPixelsX(fig.ClientRectangle.Width, VB6Compatibility.ScaleMode.Millimeters)
        ' 55 / fit is the fitted width on screen in mm. For example, if fit is 0.3, 55 / 0.3 ≈ 183
        ' mm, which must lie between 60 % and 100 % of the client width w.
        Assert.InRange(55 / fit, 0.6 * w, w)
        main.allW_view_menu.PerformClick()          ' the 600 x 400 mm work area is larger than the drawing
        ' The larger work area only fits with a larger SsRitu, meaning a smaller picture.
        Assert.True(M_main.SsRitu > fit)

        Dim x = M_main.jele3(id).Kitenx, y = M_main.jele3(id).Kiteny
        main.left_move_view_menu.PerformClick()
        main.down_move_view_menu.PerformClick()
        ' Each pan step moves the origin by 20 mm: left raises Kitenx and down raises Kiteny.
        Assert.Equal({x + 20, y + 20}, {M_main.jele3(id).Kitenx, M_main.jele3(id).Kiteny})
    End Sub

    <Fact>
    Public Sub PanByClicks_DrawsTheGuideFromTheFirstClickToThePointer()
        main.point_move_view_menu.PerformClick()
        ' The first click in click-pan mode fixes the guide's start at the drawing point 0, 0.
        Click(0, 0)
        Dim h = VB6Compatibility.FromPixelsY(fig.ClientRectangle.Height, VB6Compatibility.ScaleMode.Millimeters)
        ' These convert drawing mm to client pixels: add the origin offset, then flip Y, because
        ' pixel rows grow downward from the top edge h.
        Dim px = Function(x As Single) CInt(VB6Compatibility.ToPixelsX(x + M_main.jele3(debug_m.Eizumenid).Kitenx, VB6Compatibility.ScaleMode.Millimeters))
        Dim py = Function(y As Single) CInt(VB6Compatibility.ToPixelsY(h - y - M_main.jele3(debug_m.Eizumenid).Kiteny, VB6Compatibility.ScaleMode.Millimeters))
        ' Form1_MouseMove is non-public, so reflection calls it with the pointer at 30, 20 mm.
        ' This draws the guide on LineBox without a real mouse.
        GetType(Form1).GetMethod("Form1_MouseMove", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(fig, {fig, New Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.None, 0, px(30), py(20), 0)})
        Dim img = CType(fig.LineBox.Image, Drawing.Bitmap)
        ' The guide's midpoint (15, 10) is on neither crosshair line.
        Dim dark = Enumerable.Range(-1, 3).Any(Function(d) img.GetPixel(px(15), py(10) + d).A = 255)
        Click(30, 20)
        Assert.True(dark)
    End Sub

    <Fact>
    Public Sub GridDialog_NeedsASpacingAndThenPansByIt()
        Dim id = debug_m.Eizumenid
        Try
            ' The handlers are listed in the order the windows are expected: the grid dialog with
            ' a spacing of 0, a message answered OK, then the dialog again with 5 and 4.
            SettingsTests.RunDialog(Sub() main.grid_view_menu.PerformClick(),
                SettingsTests.OnTop(Of Gridsettei)(Sub(d)
                                                       d.Check2.CheckState = Windows.Forms.CheckState.Checked     ' as a click does; it also enables the grid
                                                       d.Text1.Text = "0"
                                                       d.Command1.PerformClick()
                                                   End Sub),
                Answer("OK"),
                SettingsTests.OnTop(Of Gridsettei)(Sub(d)
                                                       d.Text1.Text = "5"
                                                       d.Text2.Text = "4"
                                                       d.Command1.PerformClick()
                                                   End Sub))
            Assert.True(M_main.jele3(id).Grid_ONOFF)
            Assert.True(M_main.jele3(id).Grid_Ctl)
            Dim x = M_main.jele3(id).Kitenx
            main.left_move_view_menu.PerformClick()
            ' With the grid on, a left pan moves the origin by the grid spacing of 5 mm instead of
            ' the 20 mm seen without a grid.
            Assert.Equal(x + 5, M_main.jele3(id).Kitenx)
        Finally
            ' The drawing is shared by the class's tests, so the grid is switched off even when an
            ' assert fails.
            M_main.jele3(id).Grid_ONOFF = False
            M_main.jele3(id).Grid_Ctl = False
        End Try
    End Sub
End Class

Imports System.Drawing
Imports System.Windows.Forms
Imports Project1

''' <summary>
''' A drawing window that is resized gets new bitmaps (FormSetup); drawing must then go onto the
''' new background. Needs a display (xvfb-run); the program starts as in MenuEditTests.
''' </summary>
Public Class DrawingWindowTests
    <Fact>
    Public Sub ResizedWindowDrawsOnItsNewBackground()
        Dim main = Project1.My.MyProject.Forms.MDIForm1
        If Not main.Visible Then
            Dim dir = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "CAMLINK2")
            Directory.CreateDirectory(dir)
            File.WriteAllText(Path.Combine(dir, "CAMLINK.INI"), "[Plotter]" & vbLf & "UsePlotter=HPGL" & vbLf & "UserWidth=600" & vbLf & "UserHeight=400" & vbLf)
            main.Show()
            Application.DoEvents()
        End If
        Dim fig = M_main.UNewfig(debug_m.Eizumenid)
        fig.WindowState = FormWindowState.Normal
        Dim old = fig.BackgroundImage

        fig.Size = New Size(fig.Width + 40, fig.Height + 30)   ' Form1_Resize

        Assert.NotSame(old, fig.BackgroundImage)
        Draw_m.EDrawObjGraphic.Clear(Color.Red)
        Assert.Equal(Color.Red.ToArgb(), CType(fig.BackgroundImage, Bitmap).GetPixel(1, 1).ToArgb())
    End Sub
End Class

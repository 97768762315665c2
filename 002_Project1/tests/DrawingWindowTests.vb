Imports System.Drawing
Imports System.Windows.Forms
Imports Project1

''' <summary>
''' Runs in MenuEditTests (same start-up and drawing window). A drawing window that is resized gets
''' new bitmaps (FormSetup); drawing must then go onto the new background.
''' </summary>
Partial Public Class MenuEditTests
    <Fact>
    Public Sub ResizedWindowDrawsOnItsNewBackground()
        fig.WindowState = FormWindowState.Normal
        Dim old = fig.BackgroundImage

        fig.Size = New Size(fig.Width + 40, fig.Height + 30)   ' Form1_Resize

        Assert.NotSame(old, fig.BackgroundImage)
        Draw_m.EDrawObjGraphic.Clear(Color.Red)
        Assert.Equal(Color.Red.ToArgb(), CType(fig.BackgroundImage, Bitmap).GetPixel(1, 1).ToArgb())
    End Sub
End Class

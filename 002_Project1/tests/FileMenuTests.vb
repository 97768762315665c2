Imports System.Windows.Forms
Imports Project1

''' <summary>
''' Runs in MenuEditTests (same start-up and drawing): the file menu's DXF read (data/sample.dxf: a
''' 50 x 30 mm rectangle, a line and a circle of radius 10), MDT2 save, open and add-read, and close; the
''' print preview form.
''' </summary>
Partial Public Class MenuEditTests
    Private Shared ReadOnly dataDir As String = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "data"))

    <Fact>
    Public Sub ReadDxf_PreviewOpenThenPlaceByClick()
        ' A copy: the reader rewrites an R12 file it normalises.
        Dim dir = Path.Combine(Path.GetTempPath(), "p1dxf" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        IO.File.Copy(Path.Combine(dataDir, "sample.dxf"), Path.Combine(dir, "sample.dxf"))
        M_main.INIFileData.Other.DXFPath = dir
        M_main.INIFileData.DXF.LayerDialogOpen = False
        SettingsTests.RunDialog(Sub() main.read_file_menu.PerformClick(),
            SettingsTests.OnTop(Of fview)(Sub(d) d.File1.SelectedIndex = d.File1.Items.IndexOf("sample.dxf")),
            Answer("Yes"),                  ' an R12 file: read it with the program's own parser
            SettingsTests.OnTop(Of fview)(Sub(d) d.DXFOpen_Button.PerformClick(), Function(d) d.DXFOpen_Button.Enabled))
        Assert.Equal(1.0F, fig.H_flag)
        Click(100, 100)
        Assert.Equal(0.0F, fig.H_flag)
        ' Six elements more; the rectangle's lower left corner (10, 10) lies at the click, the rest keeps its place to it.
        Dim read = Lines().Skip(5).ToList()
        Assert.Equal(6, read.Count)
        Near(100, read(0)(0)) : Near(100, read(0)(1)) : Near(150, read(0)(2))
        Near(190, read(5)(0)) : Near(150, read(5)(1))       ' the circle's centre (100, 60)
        IO.Directory.Delete(dir, True)
    End Sub

    ''' <summary>A step that types name into the file dialog on top and presses its Save / Open button.</summary>
    Private Shared Function FileDialogStep(name As String) As Func(Of Form, Boolean)
        Return Function(top As Form)
                   If top.GetType().Name <> "DialogForm" Then Return False
                   top.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle <> ComboBoxStyle.DropDownList).Text = name
                   Dim ok = top.Controls.OfType(Of Button)().First(Function(b) b.Text = "Save" Or b.Text = "Open")
                   top.BeginInvoke(Sub() ok.PerformClick())
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub Mdt2SaveAs_Open_AddRead_ThenCloseAsksToSave()
        Dim id = debug_m.Eizumenid
        Dim dir = Path.Combine(Path.GetTempPath(), "p1mdt" & Guid.NewGuid().ToString("N"))
        Dim file = Path.Combine(dir, "a.MDT2")
        IO.Directory.CreateDirectory(dir)
        Dim saved = Lines()
        Try
            SettingsTests.RunDialog(Sub() main.writenew_file_menu.PerformClick(), FileDialogStep(file))
            Dim size = New FileInfo(file).Length
            Assert.Equal(file, fig.EsMDT2FilePath)

            SettingsTests.RunDialog(Sub() main.read_mimakifile_menu.PerformClick(), FileDialogStep(file))
            Dim opened = M_main.UNewfig(debug_m.Eizumenid)
            Assert.NotEqual(id, debug_m.Eizumenid)
            Assert.Equal(saved, Lines())

            SettingsTests.RunDialog(Sub() main.readplas_mimakifile_menu.PerformClick(), FileDialogStep(file))
            Assert.Equal(2.0F, opened.H_flag)
            fig = opened
            Click(100, 0)
            Assert.Equal(10, Lines().Count)
            Near(100, Lines()(5)(0))               ' the file's drawing again, its origin at the click
            Near(130, Lines()(9)(0))

            SettingsTests.RunDialog(Sub() main.close_file_menu.PerformClick(), Answer("Cancel"))
            Assert.False(opened.IsDisposed)
            SettingsTests.RunDialog(Sub() main.close_file_menu.PerformClick(), Answer("Yes"))
            Assert.True(opened.IsDisposed)
            Assert.True(New FileInfo(file).Length > size)
        Finally
            ' Back to the first window, as activating it does (Mono raises no Activated for the MDI child left).
            fig = M_main.UNewfig(id)
            GetType(Form1).GetMethod("Form1_Activated", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(fig, {fig, EventArgs.Empty})
            IO.Directory.Delete(dir, True)
        End Try
    End Sub

    <Fact>
    Public Sub PrintPreviewZoomDrawsOnABitmapOfThePicturesSize()
        Using p As New PreviewForm
            p.SetPrintType(0)           ' actual scale: no printer is read
            p.Show()
            Try
                p.CommandZoomUp.PerformClick()
                Assert.Equal(p.Picture2.Size, p.Picture2.Image.Size)
                For i = 1 To 8 : p.CommandZoomDown.PerformClick() : Next     ' down to a 0 px picture
            Finally
                p.Close()
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub PrintPreviewPanelFollowsTheResizedForm()
        Using p As New PreviewForm
            p.Size = New Drawing.Size(700, 560)
            Assert.Equal(p.ClientSize.Width, p.Picture1.Width + p.VScroll1.Width)
            Assert.Equal(p.ClientSize.Height, p.HScroll1.Bottom)
        End Using
    End Sub

    ''' <summary>File → save to a folder that is not there: "Could not create the file." comes up and
    ''' the drawing stays unsaved.</summary>
    <Fact>
    Public Sub Mdt2Save_WhereNoFileCanBeMade_SaysSo()
        SaveMdt2AnsweringTheMessage(Path.Combine(Path.GetTempPath(), "p1none" & Guid.NewGuid().ToString("N"), "a.MDT2"))
        Assert.True(fig.FormSaveCheck)                ' still unsaved: closing asks to save
    End Sub

    ''' <summary>File → save to a full disk (/dev/full takes the file and refuses every byte): the save says so and
    ''' the drawing stays unsaved.</summary>
    <Fact>
    Public Sub Mdt2Save_ToAFullDisk_SaysSo()
        SaveMdt2AnsweringTheMessage("/dev/full")
        Assert.True(fig.FormSaveCheck)                ' still unsaved: closing asks to save
    End Sub

    ''' <summary>File → save of the changed drawing to the given path, answering the message that comes up.</summary>
    Private Sub SaveMdt2AnsweringTheMessage(filePath As String)
        fig.EsMDT2FilePath = filePath
        fig.FormSaveCheck = True
        Try
            SettingsTests.RunDialog(Sub() main.overwrite_file_menu.PerformClick(), Answer("OK"))
        Finally
            fig.EsMDT2FilePath = ""
        End Try
    End Sub

    ''' <summary>The old MDT save to a folder that is not there: "Could not create the file." and no success.</summary>
    <Fact>
    Public Sub MdtSave_WhereNoFileCanBeMade_SaysSoAndFails()
        fig.EsMfilename = Path.Combine(Path.GetTempPath(), "p1none" & Guid.NewGuid().ToString("N"), "a.MDT")
        Dim saved As Boolean = True
        Try
            SettingsTests.RunDialog(Sub() saved = FileProc.MSaveMain(True), Answer("OK"))
        Finally
            fig.EsMfilename = ""
        End Try
        Assert.False(saved)
    End Sub
End Class

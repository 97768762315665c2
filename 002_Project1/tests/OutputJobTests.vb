Imports System.Windows.Forms
Imports Project1

''' <summary>
''' Runs in MenuEditTests (same start-up and drawing): the output and settings menu jobs, through
''' their menu items, with their dialogs answered as SettingsTests answers them. The plotter ports
''' are the stand-ins' files under CAMLINK_PORT_DIR.
''' </summary>
Partial Public Class MenuEditTests
    Private Shared ReadOnly portDir As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "ports")

    ''' <summary>
    ''' The HPGL machine on the given port, with the drawing's layer 0 cut by condition 1 of the
    ''' series database. Returns the file that stands for the port.
    ''' </summary>
    Private Shared Function Plotter(ByVal portType As String, ByVal portName As String) As String
        PlotModule.EsMyDocFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "CAMLINK2")
        M_main.CFGFileRead("HPGL")
        Dim series = Path.Combine(PlotModule.EsMyDocFolder, "HPGL")
        If File.ReadAllLines(Path.Combine(series, "Conditions.csv")).Length = 1 Then
            File.AppendAllText(Path.Combine(series, "Conditions.csv"), "1,0,319,0,100,0,10,1,0,0,0,0,0," & vbCrLf)
            File.AppendAllText(Path.Combine(series, "MyCondSet.csv"), "1,3,360" & String.Concat(Enumerable.Repeat(",0", 67)) & vbCrLf)
            File.AppendAllText(Path.Combine(series, "OutputConditionNameData.csv"), "1,Felt," & vbCrLf)
        End If
        Dim l = debug_m.layerTableData(debug_m.Eizumenid)(0)
        l.conditionID = 1
        debug_m.layerTableData(debug_m.Eizumenid)(0) = l
        PlotModule.ErXoffset = 0 : PlotModule.ErYoffset = 0   ' the output dialog keeps the last offset
        Environment.SetEnvironmentVariable("CAMLINK_PORT_DIR", portDir)
        Dim port = Path.Combine(portDir, If(portType = "Serial", "", portType), portName)
        Directory.CreateDirectory(Path.GetDirectoryName(port))
        File.WriteAllText(port, "")
        With M_main.INIFileData.Communication
            .PortType = portType : .PortName = portName : .Baudrate = 9600 : .DataBit = 8
        End With
        Return port
    End Function

    ''' <summary>A step that answers the file dialog with the given path (its name box, then its Open/Save button).</summary>
    Private Shared Function FileChosen(ByVal dialog As FileDialog, ByVal fileName As String) As Func(Of Form, Boolean)
        Return Function(top As Form)
                   If Not top.GetType().Name = "DialogForm" Then Return False
                   Dim field = Function(n As String) GetType(FileDialog).GetField(n, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(dialog)
                   top.BeginInvoke(Sub()
                                       DirectCast(field("fileNameComboBox"), ComboBox).Text = fileName
                                       DirectCast(field("openSaveButton"), Button).PerformClick()
                                   End Sub)
                   Return True
               End Function
    End Function

    ''' <summary>A click on a control that has no PerformClick (a picture).</summary>
    Private Shared Sub Clicked(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub PlotterOutput_ToLanUsbAndFile()
        Dim sent = "IN;PU;SP10;FS 100, 10;VS10;PU 0, 0;PD 400, 0;PD 400, 400;PD 0, 400;PD 0, 0;PU;PU 1200, 0;PD 2000, 0;PU;SP0;"
        For Each link In {"LAN", "USB"}
            Dim port = Plotter(link, "plotter1")
            PlotByMenu()
            Assert.Equal(sent, File.ReadAllText(port))
        Next
        Dim plt = Path.Combine(portDir, "out.plt")
        SettingsTests.RunDialog(Sub() main.outpurotta_out_menu.PerformClick(),
            SettingsTests.OnTop(Of PlotFrm)(Sub(f)
                                                f.OutputFile_Check.Checked = True
                                                f.Output_Button.PerformClick()
                                            End Sub),
            FileChosen(main.ComD1Save, plt))
        Assert.StartsWith(sent, File.ReadAllText(plt).Replace(vbCrLf, ""))   ' one command or more a line
    End Sub

    <Fact>
    Public Sub CutArea_MovesTheHeadToTheDrawingsCornersPlusTheOffset()
        Dim port = Plotter("LAN", "plotter1")
        SettingsTests.RunDialog(Sub() main.outpurotta_out_menu.PerformClick(),
            SettingsTests.OnTop(Of PlotFrm)(Sub(f)
                                                f.OffsetSettingX_Text.Text = "5"
                                                f.CutArea_Button.PerformClick()
                                            End Sub),
            SettingsTests.OnTop(Of CutArea)(Sub(f)
                                                Clicked(f.TopRight)
                                                Clicked(f.BottomLeft)
                                                f.Command5.PerformClick()
                                            End Sub),
            SettingsTests.OnTop(Of PlotFrm)(Sub(f) f.Cancel_Button.PerformClick()))
        ' The pen's SP (1 in HPGL.cfg); the drawing spans (0, 0) to (50, 10) mm; 0.025 mm units, 5 mm added to X.
        Assert.Equal("IN;SP1;PU 2200, 400;PD;SP1;PU 200, 0;PD;PU;SP0;", File.ReadAllText(port))
    End Sub

    ''' <summary>Output → plotter output, its Output button, and No to the retry question.</summary>
    Private Shared Sub PlotByMenu()
        SettingsTests.RunDialog(Sub() main.outpurotta_out_menu.PerformClick(),
            SettingsTests.OnTop(Of PlotFrm)(Sub(f) f.Output_Button.PerformClick()),
            SettingsTests.OnTop(Of RetryPlot)(Sub(f) f.btnNo.PerformClick()))
    End Sub

    Private Shared Sub Key(ByVal k As Keys)
        GetType(Form1).GetMethod("Form1_KeyDown", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(fig, {fig, New KeyEventArgs(k)})
    End Sub

    Private Shared Function Snap() As Drawing.Bitmap
        Return New Drawing.Bitmap(fig.BackgroundImage)
    End Function

    ''' <summary>Where two pictures of the window differ: leftmost and rightmost X, in drawing mm.</summary>
    Private Shared Function ChangedX(ByVal a As Drawing.Bitmap, ByVal b As Drawing.Bitmap) As Single()
        Dim xs As New List(Of Integer)
        For x = 0 To a.Width - 1
            For y = 0 To a.Height - 1
                If a.GetPixel(x, y) <> b.GetPixel(x, y) Then xs.Add(x)
            Next
        Next
        Return {xs.Min(), xs.Max()}.Select(Function(px) CSng(VB6Compatibility.FromPixelsX(px, VB6Compatibility.ScaleMode.Millimeters)) - M_main.jele3(debug_m.Eizumenid).Kitenx).ToArray()
    End Function

    <Fact>
    Public Sub ScreenSimulation_EachKeyDrawsTheNextShape_ThenEnds()
        main.outscreen_out_menu.PerformClick()
        Assert.Equal(11.0F, fig.H_flag)
        Dim s0 = Snap()
        Key(Keys.Space)
        Dim s1 = Snap()
        Dim square = ChangedX(s0, s1)
        Near(0, square(0)) : Near(10, square(1))
        Key(Keys.Space)
        Dim line = ChangedX(s1, Snap())
        Near(30, line(0)) : Near(50, line(1))
        Assert.Equal(0.0F, fig.H_flag)          ' the last shape ends the simulation
    End Sub

    ''' <summary>A step that answers the message box on top with the given button.</summary>
    Private Shared Function Answer(ByVal result As DialogResult) As Func(Of Form, Boolean)
        Return Function(top As Form)
                   If top.GetType().Name <> "MessageBoxForm" Then Return False
                   top.BeginInvoke(Sub() top.DialogResult = result)
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub StartPointAndDirection_OfTheSelectedShape()
        Edit_m.GlobalIni()
        Click(5, 0)                     ' the square alone
        main.start_out_menu.PerformClick()
        Assert.Equal(18.0F, fig.H_flag)
        SettingsTests.RunDialog(Sub() Click(10, 5), Answer(DialogResult.Yes))
        ' The square now starts at the clicked (right) side and keeps its order.
        Assert.Equal({({10.0F, 0, 10, 10}), ({10.0F, 10, 0, 10}), ({0.0F, 10, 0, 0}), ({0.0F, 0, 10, 0})}, Lines().Take(4))
        Edit_m.GlobalIni()
        Click(5, 0)
        main.vectorset_out_menu.PerformClick()
        Assert.Equal(16.0F, fig.H_flag)
        Click(10, 5)
        SettingsTests.RunDialog(Sub() Key(Keys.Return), Answer(DialogResult.Yes))
        ' The marked side is cut the other way; the rest stays.
        Assert.Equal({({10.0F, 10, 10, 0}), ({10.0F, 10, 0, 10})}, Lines().Take(2))
    End Sub

    <Fact>
    Public Sub SplitALine_AtADistanceFromItsEnd()
        Edit_m.GlobalIni()
        Click(5, 0)                     ' the square alone
        main.divideline_out_menu.PerformClick()
        Assert.Equal(21.0F, fig.H_flag)
        Click(10, 5)                    ' marks the right side
        SettingsTests.RunDialog(Sub() Key(Keys.Return),
            SettingsTests.OnTop(Of DivideDialog)(Sub(d)
                                                     d.OptionLength.Checked = True
                                                     d.Text1.Text = "3"
                                                     d.Command1.PerformClick()
                                                 End Sub),
            Answer(DialogResult.Yes))
        ' Split 3 mm from its end point; both parts run from their old ends to the split point.
        Assert.Equal({({10.0F, 0, 10, 7}), ({10.0F, 10, 10, 7}), ({10.0F, 10, 0, 10})}, Lines().Skip(1).Take(3))
        Assert.Equal(6, Lines().Count)
    End Sub

    <Fact>
    Public Sub RegistrationMarks_AreSentWithTheOutput_UntilTurnedOff()
        Dim port = Plotter("LAN", "plotter1")
        SettingsTests.RunDialog(Sub() main.tombo_recognition_menu.PerformClick(),
            SettingsTests.OnTop(Of TomboOption)(Sub(d) d.AcceptButton.PerformClick()))
        Assert.True(M_main.jele3(debug_m.Eizumenid).TomboInfoStruct.Tomboflag)
        PlotByMenu()
        ' The marks' distance (the drawing's 50 x 10 mm extent) and the recognition command first.
        Assert.StartsWith("IN;TD 2000, 400,1;TR5,5;PU;SP10;", File.ReadAllText(port))
        main.tombo_recognition_menu.PerformClick()
        Assert.False(M_main.jele3(debug_m.Eizumenid).TomboInfoStruct.Tomboflag)
    End Sub

    <Fact>
    Public Sub WorkArea_SetByItsSizeAndAClick_ThenReleased()
        Dim port = Plotter("LAN", "plotter1")
        SettingsTests.RunDialog(Sub() main.wark_view_menu.PerformClick(),
            SettingsTests.OnTop(Of WarkSettei)(Sub(d)
                                                   d.Rect_Option.Checked = True
                                                   d.Rect_XSize_Text.Text = "100"
                                                   d.Rect_YSize_Text.Text = "50"
                                                   d.OK_Button.PerformClick()
                                               End Sub))
        Assert.Equal(4.0F, fig.H_flag)
        Click(-10, -5)                  ' the work area's origin, left of and below the drawing
        With M_main.jele3(debug_m.Eizumenid)
            Assert.Equal({-1.0F, 100, 50}, {CSng(.WK_Flag), .WK_HL, .WK_VR})
        End With
        PlotByMenu()
        ' The plot is measured from the work area's origin: the square's corner is at (10, 5) mm.
        Dim corner = File.ReadAllText(port).Split(";"c).First(Function(c) c.StartsWith("PU ")).Substring(3).Split(","c).Select(Function(v) Val(v) * 0.025).ToArray()
        Near(10, corner(0)) : Near(5, corner(1))
        main.wark_view_menu.PerformClick()
        Assert.Equal(0S, M_main.jele3(debug_m.Eizumenid).WK_Flag)
    End Sub

    <Fact>
    Public Sub OffsetCorrection_IsRoundedAndKept_AndHeldToHalfAMillimetre()
        SettingsTests.RunDialog(Sub() main.henshin_config_menu.PerformClick(),
            SettingsTests.OnTop(Of HenshinSet)(Sub(d)
                                                   d.ZengoText.Text = "0.456"
                                                   d.SayuText.Text = "-0.2"
                                                   d.OkBtn.PerformClick()
                                               End Sub))
        Assert.Equal({0.46F, -0.2F}, {PlotModule.ErHenshinZengo, PlotModule.ErHenshinSayu})
        SettingsTests.RunDialog(Sub() main.henshin_config_menu.PerformClick(),
            SettingsTests.OnTop(Of HenshinSet)(Sub(d)
                                                   d.ZengoText.Text = "0.7"
                                                   d.OkBtn.PerformClick()
                                               End Sub),
            Answer(DialogResult.OK),
            SettingsTests.OnTop(Of HenshinSet)(Sub(d) d.CancelBtn.PerformClick()))
        Assert.Equal(0.46F, PlotModule.ErHenshinZengo)
    End Sub

    <Fact>
    Public Sub TestCut_StoresOnlyTheConditionRowsItListed()
        Plotter("LAN", "plotter1")
        PlotModule.dbOpen()
        PlotModule.DefaultCondition(0) = New PlotModule.CUTCONDITION_grdJoken With {.Press = 100, .Number = 1, .PenNo = 1, .Speed = 10}
        PlotModule.DefaultCondition(1) = New PlotModule.CUTCONDITION_grdJoken
        debug_m.Etmemory(debug_m.Eizumenid).CondNo = 1
        ' One row (pressure 100) is listed and cut, then stored under the drawing's condition 1.
        SettingsTests.RunDialog(Sub() Project1.My.MyProject.Forms.TestCut.ShowDialog(),
            SettingsTests.OnTop(Of TestCut)(Sub(f) f.Command2.PerformClick()),
            SettingsTests.OnTop(Of TestCut)(Sub(f) f.Command3.PerformClick(), Function(f) f.Command3.Visible AndAlso f.Command3.Enabled),
            SettingsTests.OnTop(Of JokenKakunin)(Sub(d)
                                                     Clicked(d.UpdateDatabaseIcon)
                                                     d.Command4.PerformClick()
                                                 End Sub))
        Project1.My.MyProject.Forms.TestCut.Dispose()
        PlotModule.PortClose()          ' the test cut leaves the port open for its caller
        Dim rows = Project1.My.MyProject.Forms.CondSet.grdJoken.Rows.Cast(Of DataGridViewRow).Where(Function(r) CStr(r.Cells(0).Value) = "1").ToList()
        ReDim PlotModule.DefaultCondition(PlotModule.MaxCondParam) : PlotModule.dbOpen()   ' as the other tests find them
        Assert.Equal("100", CStr(Assert.Single(rows).Cells(1).Value))
    End Sub

    <Fact>
    Public Sub SendAPltFile_ToThePlotter()
        Dim port = Plotter("LAN", "plotter1")
        Dim plt = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "data", "sample.plt"))
        SettingsTests.RunDialog(Sub() main.outfile_out_menu.PerformClick(), FileChosen(main.ComD1Open, plt))
        ' The file's commands as they stand, without its line break.
        Assert.Equal(File.ReadAllText(plt).Trim(), File.ReadAllText(port))
    End Sub

    <Fact>
    Public Sub DbBackup_CopiesTheSeriesDatabaseAndTheBladesIntoTheChosenFolder()
        Plotter("LAN", "plotter1")
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DataBase", "MyPens.csv"), Path.Combine(PlotModule.EsMyDocFolder, "MyPens.csv"), True)
        Dim backup = Path.Combine(portDir, "backup")
        Directory.CreateDirectory(backup)
        SettingsTests.RunDialog(Sub() main.DBbackUp_config_menu.PerformClick(), FileChosen(main.ComD1Save, Path.Combine(backup, "MyPens.csv")))
        For Each name In {"HPGL/Conditions.csv", "HPGL/MyCondSet.csv", "HPGL/OutputConditionNameData.csv", "MyPens.csv"}
            Dim source = Path.Combine(PlotModule.EsMyDocFolder, If(name = "MyPens.csv", "", "HPGL"), Path.GetFileName(name))
            Assert.Equal(File.ReadAllText(source), File.ReadAllText(Path.Combine(backup, name)))
        Next
    End Sub

    ''' <summary>Programs this test run started whose command line holds the given name: id and command line.</summary>
    Private Shared Function Children(ByVal name As String) As Dictionary(Of Integer, String)
        Dim r As New Dictionary(Of Integer, String)
        For Each d In Directory.GetDirectories("/proc")
            Dim pid As Integer
            If Not Integer.TryParse(Path.GetFileName(d), pid) Then Continue For
            Try
                Dim parent = File.ReadAllText(Path.Combine(d, "stat")).Split(")"c).Last().Trim().Split(" "c)(1)
                Dim cmd = File.ReadAllText(Path.Combine(d, "cmdline")).Replace(ChrW(0), " ")
                If CInt(parent) = Process.GetCurrentProcess().Id AndAlso cmd.Contains(name) Then r(pid) = cmd
            Catch ex As IOException
            End Try
        Next
        Return r
    End Function

    <Fact>
    Public Sub BaseDbAccess_StartsDataBaseOnTheSeries_ThenBringsItForward()
        Plotter("LAN", "plotter1")      ' a series database as CondSet saves it
        main.DBaccess_config_menu.PerformClick()
        Try
            Dim started = Assert.Single(Children("DataBase.exe"))
            Assert.EndsWith("DataBase.exe HPGL", started.Value.Trim())
            ' Its window is found by its title (the other menus then say it is open), and it stays.
            Dim waited = Stopwatch.StartNew()
            SettingsTests.RunDialog(Sub()
                                       Do
                                           Application.DoEvents()
                                       Loop Until main.CheckBaseDatabaseOpen() OrElse waited.ElapsedMilliseconds > 25000
                                   End Sub, Answer(DialogResult.OK))
            Threading.Thread.Sleep(3000)
            Assert.False(Process.GetProcessById(started.Key).HasExited)
            main.DBaccess_config_menu.PerformClick()
            Assert.Single(Children("DataBase.exe"))
        Finally
            For Each pid In Children("DataBase.exe").Keys
                Dim p = Process.GetProcessById(pid)
                p.Kill()
                p.WaitForExit()
            Next
            ' Mono's pointer query loops for ever on a window that goes while it runs: let the X
            ' server drop DataBase's windows before this program touches its own again.
            Threading.Thread.Sleep(1000)
        End Try
    End Sub
End Class

Imports System.Windows.Forms
Imports Project1

''' <summary>
''' The cut-condition and environment dialogs, driven as a user would: their modal dialogs are
''' answered by steps run from a timer while ShowDialog waits. The machine is the shipped HPGL.cfg,
''' with its tool chosen by name and a work thickness (as a pen plotter's CFG gives them).
''' Needs a display (xvfb-run) and MONO_IOMAP=all.
''' </summary>
Public Class SettingsTests
    Implements IDisposable

    ''' <summary>
    ''' A new folder for each test instance, named with a hyphen-free GUID, so the files the dialogs
    ''' write (CAMLINK.INI, the HPGL series CSVs) never meet those of another run; Dispose deletes
    ''' it with everything in it.
    ''' </summary>
    Private ReadOnly docFolder As String = Path.Combine(Path.GetTempPath(), "p1set" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Captured when the instance is created so Dispose can put back the process-wide working
    ''' directory, whatever the dialogs set it to.
    ''' </summary>
    Private ReadOnly oldDir As String = Environment.CurrentDirectory

    ''' <summary>
    ''' Every test starts from freshly initialised INI and CFG data with the HPGL machine read, and
    ''' with the document folder pointed at the temporary folder so saved settings and databases
    ''' land there.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(docFolder)
        PlotModule.EsMyDocFolder = docFolder
        M_main.InitializeINIFileData()
        M_main.InitializeCFGFileData()
        M_main.CFGFileRead("HPGL")
        ' Set after CFGFileRead so the read cannot overwrite it; the range is 0.1 to 10 with
        ' default 3.
        M_main.CFGFileData.Config.WorkThicknessParam = New M_main.StrToolParam With {.MaxParam = 10, .MinParam = 0.1, .DefaultParam = 3, .DecimalPoint = 10}
        M_main.INIFileData.Plotter.UsePlotter = "HPGL"
    End Sub

    ''' <summary>
    ''' The directory is restored before the delete, so the deleted folder is never left as the
    ''' working directory.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = oldDir
        Directory.Delete(docFolder, True)
    End Sub

    ''' <summary>
    ''' Shared because step actions run later through BeginInvoke, outside the test method's frame;
    ''' RunDialog clears it before each run and asserts it is still Nothing afterwards.
    ''' </summary>
    Private Shared stepError As Exception

    ''' <summary>
    ''' Shows dialog modally; each step runs (from the message loop) once its form is the topmost
    ''' visible one and its condition holds. After 30 s every open dialog is closed so the test fails
    ''' instead of hanging.
    ''' </summary>
    Private Shared Sub RunDialog(ByVal dialog As Form, ByVal ParamArray steps() As Func(Of Form, Boolean))
        ' Wrapping ShowDialog in an action lets both overloads share one timer loop; ShowDialog
        ' blocks until the dialog closes, while its modal message loop keeps delivering the
        ' timer's ticks.
        RunDialog(Sub() dialog.ShowDialog(), steps)
    End Sub

    ''' <summary>The same for show, a command that opens modal dialogs itself (a menu item's PerformClick).</summary>
    Friend Shared Sub RunDialog(ByVal show As Action, ByVal ParamArray steps() As Func(Of Form, Boolean))
        ' Steps are taken strictly in order, and one leaves the queue only when it returns True,
        ' so a step whose form is not on top yet is simply tried again on the next tick.
        Dim queue As New Queue(Of Func(Of Form, Boolean))(steps)
        stepError = Nothing
        ' The start of the 30 s watchdog that each tick checks.
        Dim started = DateTime.Now
        ' A Windows Forms timer ticks on the UI thread's message loop, which is what lets the
        ' steps run while show() is blocked; Using disposes it once show returns.
        Using tm As New Timer With {.Interval = 150}
            AddHandler tm.Tick,
                Sub()
                    ' The last visible entry of Application.OpenForms is treated as the topmost
                    ' form.
                    Dim top As Form = Nothing
                    For Each f As Form In Application.OpenForms
                        If f.Visible Then top = f
                    Next
                    ' After 30 s the timer stops and every modal form is closed so show() returns;
                    ' any unrun steps then fail Assert.Empty(queue).
                    If (DateTime.Now - started).TotalSeconds > 30 Then
                        tm.Stop()
                        ' Copied into a list first, because closing a form removes it from
                        ' OpenForms while the loop is still enumerating it.
                        For Each f As Form In New List(Of Form)(Application.OpenForms.Cast(Of Form))
                            If f.Modal Then f.Close()
                        Next
                    ElseIf top IsNot Nothing AndAlso queue.Count > 0 AndAlso queue.Peek()(top) Then
                        queue.Dequeue()
                    End If
                End Sub
            tm.Start()
            show()
        End Using
        ' stepError brings back exceptions thrown inside the BeginInvoke callbacks, and an empty
        ' queue proves that every step was reached.
        Assert.Null(stepError)
        Assert.Empty(queue)
    End Sub

    ''' <summary>A step for a form of type T: when it is on top and ready, act runs there once.</summary>
    Friend Shared Function OnTop(Of T As Form)(ByVal act As Action(Of T), Optional ByVal ready As Func(Of T, Boolean) = Nothing) As Func(Of Form, Boolean)
        ' The returned step only inspects the topmost form; the action itself is queued with
        ' BeginInvoke, so it runs after this tick handler has returned and the step has been
        ' dequeued.
        Return Function(top As Form)
                   If Not TypeOf top Is T Then Return False
                   Dim f = DirectCast(top, T)
                   ' ready lets a step wait for a state, such as the combo box showing "Felt",
                   ' without being used up.
                   If ready IsNot Nothing AndAlso Not ready(f) Then Return False
                   top.BeginInvoke(Sub()
                                       Try
                                           act(f)
                                       Catch ex As Exception
                                           ' Only the first failure is kept; later ones are
                                           ' dropped.
                                           stepError = If(stepError, ex)
                                       End Try
                                   End Sub)
                   Return True
               End Function
    End Function

    <Fact>
    Public Sub MakeConditionHoldsEntriesToTheToolsRange()
        ' Shown modeless, with its non-public Leave handlers invoked through reflection, since no
        ' focus change happens in the test.
        Using f As New MakeCondition
            f.Show()
            Dim leave = Sub(box As TextBox, handler As String)
                            GetType(MakeCondition).GetMethod(handler, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {box, EventArgs.Empty})
                        End Sub
            Assert.Equal("Pen", f.MakeCondTool_ComboBox.Text)
            f.MakeCondPress_Text.Text = "500"
            leave(f.MakeCondPress_Text, "MakeCondPress_Text_Leave")
            ' 500 is above the HPGL pen's range, so leaving the box holds both the text and
            ' MakeCondPressParam at 100.
            Assert.Equal("100", f.MakeCondPress_Text.Text)      ' HPGL pen: pressure 10 .. 100
            Assert.Equal(100.0F, f.MakeCondPressParam)
            ' Text that is not a number leaves the box at the last value held, 100.
            f.MakeCondPress_Text.Text = "abc"
            leave(f.MakeCondPress_Text, "MakeCondPress_Text_Leave")
            Assert.Equal("100", f.MakeCondPress_Text.Text)
            ' 3 is below the speed minimum, so the parameter is raised to 5.
            f.MakeCondSpeed_Text.Text = "3"
            leave(f.MakeCondSpeed_Text, "MakeCondSpeed_Text_Leave")
            Assert.Equal(5.0F, f.MakeCondSpeedParam)            ' speed 5 .. 100
        End Using
    End Sub

    <Fact>
    Public Sub ConditionAddedEditedAndCopiedIsSavedByDbSaveAndReadBack()
        M_main.MakeMachineDBFile()
        ' The VB default instance of CondSet; once disposed, the next access through My.Forms
        ' creates a new form.
        Dim cs = Project1.My.MyProject.Forms.CondSet
        Dim editedPress As Object = Nothing
        ' The steps add Felt, type 999 into the first row's pressure, copy the condition as
        ' FeltCopy, and press OK once FeltCopy is selected.
        RunDialog(cs, AddFelt().Concat({
            OnTop(Of CondSet)(Sub(f)
                                  ' An out-of-range pressure typed into the grid is held to the tool's maximum.
                                  Dim g = f.Conditions_DataGrid
                                  ' Moving the current cell to the speed column ends the edit, so
                                  ' the value read afterwards is the held pressure, 100, not 999.
                                  g.CurrentCell = g(f.Press_Column.Index, 0)
                                  g.BeginEdit(True)
                                  g.EditingControl.Text = "999"
                                  g.CurrentCell = g(f.Speed_Column.Index, 0)
                                  editedPress = g(f.Press_Column.Index, 0).Value
                              End Sub, Function(f) f.CutConditionComboBox.Text = "Felt"),
            OnTop(Of CondSet)(Sub(f) f.CopyCutCondition_Button.PerformClick()),
            OnTop(Of CopyCutConditionDialog)(Sub(d)
                                                 d.AddCutConditionName_TextBox.Text = "FeltCopy"
                                                 d.OK_Button.PerformClick()
                                             End Sub),
            OnTop(Of CondSet)(Sub(f) f.OK_Button.PerformClick(), Function(f) f.CutConditionComboBox.Text = "FeltCopy")}).ToArray())
        cs.Dispose()

        Assert.Equal("100", CStr(editedPress))
        Dim series = Path.Combine(docFolder, "HPGL")
        ' Skip(1) drops the header row; the conditions are saved under IDs 1 and 2.
        Assert.Equal({"1,Felt,", "2,FeltCopy,"}, File.ReadAllLines(Path.Combine(series, "OutputConditionNameData.csv")).Skip(1))
        Dim rows = File.ReadAllLines(Path.Combine(series, "Conditions.csv")).Skip(1).Select(Function(l) l.Split(","c)).ToList()
        Assert.Equal({"1", "2"}, rows.Select(Function(r) r(0)))
        ' The copy keeps the edited pressure, so both rows hold 100.
        Assert.All(rows, Sub(r) Assert.Equal("100", r(4)))     ' CUTPRESS

        ' Read back as the next start does: both conditions are found.
        PlotModule.dbOpen()
        ' FindCondSetID gives -1 for an ID it cannot find, so both conditions must have been read
        ' back.
        Assert.NotEqual(-1, PlotModule.FindCondSetID(1))
        Assert.NotEqual(-1, PlotModule.FindCondSetID(2))
        ' Disposes the default instance that now exists, so no CondSet carries over into the next
        ' test.
        Project1.My.MyProject.Forms.CondSet.Dispose()
    End Sub

    <Fact>
    Public Sub FluteSpeedTypoPutsTheStoredSpeedBackInCmPerSecond()
        M_main.MakeMachineDBFile()
        Dim cs = Project1.My.MyProject.Forms.CondSet
        Dim shown As String = Nothing, stored As Object = Nothing
        RunDialog(cs, AddFelt().Concat({
            OnTop(Of CondSet)(Sub(f)
                                  ' The grid holds mm/s; a cm/s machine shows a tenth of it.
                                  Dim row = PlotModule.FindCondSetID(1)
                                  ' 50 mm/s is stored in the grid row of condition 1.
                                  f.grdCondSet(f.grdCondSet_FluteSpeed_Column.Index, row).Value = "50"
                                  ' Only the Leave call sees cm/s: the invalid text "x" makes the
                                  ' handler show the stored speed converted, 50 mm/s / 10 = "5".
                                  ' The unit goes back to mm/s before OK, and the grid keeps 50.
                                  M_main.CFGFileData.Config.SpeedUnit = "cm/s"
                                  f.FluteSpeed_Text.Text = "x"
                                  GetType(CondSet).GetMethod("FluteSpeed_Text_Leave", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.FluteSpeed_Text, EventArgs.Empty})
                                  M_main.CFGFileData.Config.SpeedUnit = "mm/s"
                                  shown = f.FluteSpeed_Text.Text
                                  stored = f.grdCondSet(f.grdCondSet_FluteSpeed_Column.Index, row).Value
                                  f.OK_Button.PerformClick()
                              End Sub, Function(f) f.CutConditionComboBox.Text = "Felt")}).ToArray())
        cs.Dispose()
        Assert.Equal("5", shown)
        Assert.Equal(50.0F, CSng(stored))
    End Sub

    ''' <summary>The steps that add a cut condition named Felt through CondSet's Add button and the condition builder.</summary>
    Private Shared Function AddFelt() As Func(Of Form, Boolean)()
        ' The Add button opens the naming dialog; its MakeCond button opens the condition builder,
        ' whose OK accepts the defaults.
        Return {OnTop(Of CondSet)(Sub(f) f.AddCutCondition_Button.PerformClick()),
                OnTop(Of AddCutConditionDialog)(Sub(d)
                                                    d.AddCutConditionName_TextBox.Text = "Felt"
                                                    d.MakeCond_Button.PerformClick()
                                                End Sub),
                OnTop(Of MakeCondition)(Sub(d) d.OK_Button.PerformClick())}
    End Function

    <Fact>
    Public Sub SetupOkKeepsTheSettingsAndCancelLeavesThem()
        ' Setup's OK writes this INI into the document folder.
        Dim ini = Path.Combine(docFolder, "CAMLINK.INI")
        M_main.INIReadFirst = True
        RunDialog(Project1.My.MyProject.Forms.Setup,
            OnTop(Of Setup)(Sub(f)
                                f.UsePlotter_Combo.SelectedIndex = f.UsePlotter_Combo.Items.IndexOf("HPGL")
                                ' On OK, 19200 baud must be in memory and in the INI as
                                ' Baudrate=19200, and the HPGL Conditions.csv must exist.
                                f.Baudrate19200_Option.Checked = True
                                f.OK_Button.PerformClick()
                            End Sub))
        Project1.My.MyProject.Forms.Setup.Dispose()
        Assert.Equal("HPGL", M_main.INIFileData.Plotter.UsePlotter)
        Assert.Equal(19200, CInt(M_main.INIFileData.Communication.Baudrate))
        Assert.Contains("Baudrate=19200", File.ReadAllLines(ini))
        Assert.True(File.Exists(Path.Combine(docFolder, "HPGL", "Conditions.csv")))

        ' The second run changes the baud rate and the Z position method, then cancels; memory and
        ' file must stay as the first run saved them.
        RunDialog(Project1.My.MyProject.Forms.Setup,
            OnTop(Of Setup)(Sub(f)
                                f.Baudrate2400_Option.Checked = True
                                f.ZPosSetMediaTop0_RadioButton.Checked = True
                                f.Cancel_Button.PerformClick()
                            End Sub))
        Project1.My.MyProject.Forms.Setup.Dispose()
        Assert.Equal(19200, CInt(M_main.INIFileData.Communication.Baudrate))
        Assert.Equal(0, CInt(M_main.INIFileData.Plotter.ZPosSetMethod))
        Assert.Contains("Baudrate=19200", File.ReadAllLines(ini))
    End Sub

    <Fact>
    Public Sub SetupCancelGivesBackTheToolsSetInToolSettings()
        ' A model whose Tool Settings lists two tools on each of three units.
        Dim cfgDir = Path.Combine(Path.GetDirectoryName(GetType(M_main).Assembly.Location), "MachineCFGFile")
        Dim cfg = Path.Combine(cfgDir, "T3U2.cfg")
        ' The single ToolNameSelect=True line is replaced by the whole block, joined with vbLf.
        File.WriteAllText(cfg, File.ReadAllText(Path.Combine(cfgDir, "HPGL.cfg")).Replace("Model=HPGL", "Model=T3U2").Replace("ToolNameSelect=True",
            String.Join(vbLf, "ToolNameSelect=False", "NumberOfUnit=3", "NumberOfTool=2", "Tool1_Name=321", "Tool2_Name=9001", "Unit1_Name=452", "Unit1_SelectTool=1,1",
                        "Unit2_Name=674", "Unit2_SelectTool=1,1", "Unit3_Name=933", "Unit3_SelectTool=1,1", "PenNo_Tool1=452,9001", "PenNo_Tool2=452,321",
                        "PenNo_Tool3=452,321", "PenNo_Tool4=674,321", "PenNo_Tool5=933,321", "PenNo_Tool6=933,321")))
        ' The cfg sits beside the assembly, not in docFolder, so Finally deletes it even when an
        ' assertion fails.
        Try
            M_main.INIReadFirst = False
            M_main.INIFileData.Plotter.UsePlotter = "T3U2"
            M_main.CFGFileRead("T3U2")
            Dim tools As Object = Nothing
            RunDialog(Project1.My.MyProject.Forms.Setup,
                OnTop(Of Setup)(Sub(f) f.ToolSet_Button.PerformClick()),
                OnTop(Of ToolSettingDialog)(Sub(d)
                                                ' The items are read before Pen is chosen; the
                                                ' fourth slot must offer exactly Blade and Pen.
                                                tools = d.ToolName4_ComboBox.Items.Cast(Of String).ToArray()
                                                d.ToolName4_ComboBox.Text = "Pen"
                                                d.OK_Button.PerformClick()
                                            End Sub),
                OnTop(Of Setup)(Sub(f) f.Cancel_Button.PerformClick()))
            Project1.My.MyProject.Forms.Setup.Dispose()
            Project1.My.MyProject.Forms.ToolSettingDialog.Dispose()
            Assert.Equal({"Blade", "Pen"}, tools)
            ' Cancel in Setup throws away what was chosen in Tool Settings: all six tools stay 1
            ' and all stations 900.
            Assert.Equal({1, 1, 1, 1, 1, 1}, M_main.INIFileData.Plotter.Tool)
            Assert.Equal({900, 900, 900, 900, 900, 900}, M_main.INIFileData.Plotter.Station)
        Finally
            File.Delete(cfg)
        End Try
    End Sub

    <Fact>
    Public Sub TestCutAsksForTheOffsetAndSendsTheShapeToTheSerialPort()
        ' A 1000 x 2000 mm plotter and a rectangle 10 mm long.
        Dim port = TestCutOnCom1(1000, 2000, 10)
        RunDialog(Project1.My.MyProject.Forms.CutCheck,
            OnTop(Of CutCheck)(Sub(f) f.Command1.PerformClick()),
            OnTop(Of CutCheckOffset)(Sub(d)
                                         d.OffsetX_Text.Text = "5"
                                         d.OffsetY_Text.Text = "7"
                                         d.OK_Button.PerformClick()
                                     End Sub),
            OnTop(Of CutCheck)(Sub(f) f.Command2.PerformClick()))
        Project1.My.MyProject.Forms.CutCheck.Dispose()

        ' The offset typed into the dialog is kept in the shared settings.
        Assert.Equal(5.0F, debug_m.EobjSetProp.CheckOffsetX)
        Dim sent = File.ReadAllText(port)
        ' Tool, pressure and speed of the condition, then the 20 x 10 mm rectangle from the offset
        ' (5, 7) mm, in 0.025 mm units.
        Assert.Equal("SP1;FS 10, 1;VS10;1000,280,1000,680,200,680,200,280;", sent)
    End Sub

    <Fact>
    Public Sub TestCutRefusesARectangleLongerThanThePlotter()
        ' 1500 mm is longer than the plotter's 1000 mm.
        Dim port = TestCutOnCom1(2000, 1000, 1500)          ' within the width, beyond the length
        RunDialog(Project1.My.MyProject.Forms.CutCheck,
            OnTop(Of CutCheck)(Sub(f) f.Command1.PerformClick()),
            Function(top As Form)           ' the message that it is too long; the offset is asked only for a shape that fits
                ' Either form may come up next: an offset dialog is accepted with OK, otherwise
                ' the step answers the message box with OK.
                If TypeOf top Is CutCheckOffset Then top.BeginInvoke(Sub() DirectCast(top, CutCheckOffset).OK_Button.PerformClick()) : Return True
                Return MenuEditTests.Answer("OK")(top)
            End Function,
            OnTop(Of CutCheck)(Sub(f) f.Command2.PerformClick()))
        Project1.My.MyProject.Forms.CutCheck.Dispose()
        ' A refused rectangle sends nothing, so the port file stays empty.
        Assert.Equal("", File.ReadAllText(port))
    End Sub

    ''' <summary>
    ''' The test cut on a width x height mm plotter at COM1 (a file, returned), with an open drawing,
    ''' one condition and a rectangle 20 mm wide and length mm long.
    ''' </summary>
    Private Function TestCutOnCom1(ByVal width As Single, ByVal height As Single, ByVal length As Single) As String
        ' A port folder of its own inside docFolder, so the empty COM1 file is removed with it.
        Dim portDir = Path.Combine(docFolder, "ports")
        Directory.CreateDirectory(portDir)
        File.WriteAllText(Path.Combine(portDir, "COM1"), "")
        Environment.SetEnvironmentVariable("CAMLINK_PORT_DIR", portDir)
        M_main.CFGFileRead("HPGL")
        ' A single open drawing in slot 0, with the drawing index set to it.
        ReDim M_main.jele3(0)                   ' an open drawing (no work area of its own)
        ReDim debug_m.Etmemory(0)
        M_main.jele3(0).Initialize()
        debug_m.Eizumenid = 0
        With M_main.INIFileData
            .Plotter.UserWidth = width : .Plotter.UserHeight = height : .Plotter.Origin = 0
            .Communication.PortType = "Serial" : .Communication.PortName = "COM1"
            .Communication.Baudrate = 9600 : .Communication.DataBit = 8
        End With
        ' The condition that becomes SP1, FS 10, 1 and VS10 in the output.
        PlotModule.TempCondition(0) = New PlotModule.CUTCONDITION_grdJoken With {.Press = 10, .Number = 1, .PenNo = 1, .Speed = 10}
        PlotModule.TempCondition(1) = New PlotModule.CUTCONDITION_grdJoken
        ' The rectangle is 20 mm wide and length mm long.
        debug_m.EobjSetProp.TestZukei = 2 : debug_m.EobjSetProp.TestHaba = 20 : debug_m.EobjSetProp.TestTakasa = length
        Return Path.Combine(portDir, "COM1")
    End Function

    <Fact>
    Public Sub CutterPickerOpensWhenTheRememberedCutterIsNoLongerListed()
        ' A remembered cutter that is not listed; the test passes only if the picker opens and the
        ' step that presses its Command2 runs.
        debug_m.EobjSetProp.TempCutterName = "Gone"
        RunDialog(Project1.My.MyProject.Forms.SelectCutter,
            OnTop(Of SelectCutter)(Sub(f) f.Command2.PerformClick()))
        Project1.My.MyProject.Forms.SelectCutter.Dispose()
    End Sub

End Class

Imports System.Reflection
Imports System.Text.RegularExpressions

''' <summary>
''' Runs the migration steps of MigTool_frm in the order OK runs them, on an old database folder
''' and an install folder made here. The output goes to the real My Documents\CAMLINK2 (where the
''' program writes): the series folder gets a fresh name, and a MyPens.csv already there is put
''' back afterwards.
''' </summary>
Public Class MigToolTests
    Implements IDisposable

    ''' <summary>
    ''' The temp root holds the old database folder, plus the DataBase and MigrationTool folders
    ''' that stand in for the install folder.
    ''' </summary>
    Private ReadOnly tmp As String = Path.Combine(Path.GetTempPath(), "migtool-" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' "T" plus 8 hex digits of a GUID gives a series folder under the real CAMLINK2 that no other
    ''' run uses, so Dispose can delete it whole.
    ''' </summary>
    Private ReadOnly series As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 8)
    Private ReadOnly settings As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments), "CAMLINK2")
    Private ReadOnly pens As String = Path.Combine(settings, "MyPens.csv")
    ''' <summary>
    ''' The backup path is the pen file name with the series name added, so it is unique to this
    ''' instance.
    ''' </summary>
    Private ReadOnly keptPens As String = pens & "." & series
    ''' <summary>
    ''' Field initializers run before the constructor body creates the folder, so this records
    ''' whether the folder existed beforehand. Dispose removes only a folder this test made.
    ''' </summary>
    Private ReadOnly madeSettings As Boolean = Not Directory.Exists(settings)
    Private ReadOnly form As New MigTool_frm()

    Public Sub New()
        Dim old = Path.Combine(tmp, "OldDB")
        Directory.CreateDirectory(old)
        File.WriteAllLines(Path.Combine(old, "Materials.csv"), {"MATID,MATNAME", "1,Paper", "2,Cardboard"})
        File.WriteAllLines(Path.Combine(old, "Thickness.csv"), {"THICKNESSID,THICKNESS", "1,0.3", "2,1.0"})
        File.WriteAllLines(Path.Combine(old, "MyPens.csv"), {"PENNO,PENNAME,PENTYPE,OFFSET,WIDTH,HEIGHT", "1,Flat blade,0,0.3,1,1", "2,V blade,1,0.5,2,2"})
        ' The old header is MATID, THICKNESSID, CONDNO, then C4 to C35, which makes 35 columns.
        File.WriteAllLines(Path.Combine(old, "Conditions.csv"), {"CONDNO,CUTPRESS,CUTCOUNT,TOOLNO,CUTTERNO,CUTSPEED,CUTDOWN", "1,100,1,1,1,20,0", "2,150,2,1,2,25,1"})
        ' Old MyCondSet rows: MATID, THICKNESSID, CONDNO, then old column k (4 to 35) holds 100 * row + k.
        File.WriteAllLines(Path.Combine(old, "MyCondSet.csv"), {"MATID,THICKNESSID,CONDNO," & String.Join(",", Enumerable.Range(4, 32).Select(Function(k) "C" & k)),
                                                               "1,1,1," & String.Join(",", Enumerable.Range(4, 32).Select(Function(k) 100 + k)),
                                                               "2,2,2," & String.Join(",", Enumerable.Range(4, 32).Select(Function(k) 200 + k))})
        ' The install folder: the templates the steps copy first, and the settings file.
        Directory.CreateDirectory(Path.Combine(tmp, "DataBase"))
        Directory.CreateDirectory(Path.Combine(tmp, "MigrationTool"))
        For Each name In {"MyPens.csv", "Conditions.csv", "OutputConditionNameData.csv", "MyCondSet.csv"}
            ' Each template holds a single "template" line.
            File.WriteAllText(Path.Combine(tmp, "DataBase", name), "template" & vbCrLf)
        Next
        SubRoutine.InstallFolder = tmp
        ' InstallFolder must be set before the defaults are built. The tests then read MGTool.CFG
        ' from tmp\MigrationTool.
        SubRoutine.InitializeCFGFileData()

        Directory.CreateDirectory(settings)
        ' The real MyPens.csv is moved aside, so the migration starts without a pen file and
        ' Dispose can restore it.
        If File.Exists(pens) Then File.Move(pens, keptPens)
        form.DBFolder_Text.Text = old
        form.PlotterName_ComboBox.Items.Add(series)
        ' The fresh series is the only item, so the steps write into settings\series.
        form.PlotterName_ComboBox.SelectedIndex = 0
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        form.Dispose()
        ' The migrated pen file is deleted first, so the move back does not hit an existing file.
        File.Delete(pens)
        If File.Exists(keptPens) Then File.Move(keptPens, pens)
        If Directory.Exists(Path.Combine(settings, series)) Then Directory.Delete(Path.Combine(settings, series), True)
        Directory.Delete(tmp, True)
        If madeSettings Then Directory.Delete(settings)
    End Sub

    ''' <summary>The four steps in the order OK_Button_Click runs them.</summary>
    Private Sub Migrate()
        For Each name In {"MigrationMyPens", "MigrationConditions", "MigrationOutputConditionName", "MigrationMyCondSet"}
            ' Each step is a private parameterless method, invoked with no arguments.
            GetType(MigTool_frm).GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, Nothing)
        Next
    End Sub

    Private Function Lines(name As String) As String()
        Return File.ReadAllLines(Path.Combine(settings, series, name))
    End Function

    <Fact>
    Public Sub PensFollowTheExistingOnesAndDuplicateNamesGetASuffix()
        Migrate()
        ' The old pens 1 and 2 become 2 and 3 after TestBlade, and gain DIAMETER and VCUTMINLENGTH
        ' as 0.
        Assert.Equal({"PENNO,PENNAME,PENTYPE,OFFSET,WIDTH,HEIGHT,DIAMETER,VCUTMINLENGTH", "1,TestBlade,0,0,0,0,0,0", "2,Flat blade,0,0.3,1,1,0,0", "3,V blade,1,0.5,2,2,0,0"}, File.ReadAllLines(pens))
        Migrate()
        ' The second run appends pens 4 and 5. Their names already exist, so each gets "-1".
        Assert.Equal({"4,Flat blade-1,0,0.3,1,1,0,0", "5,V blade-1,1,0.5,2,2,0,0"}, File.ReadAllLines(pens).Skip(4))
    End Sub

    <Fact>
    Public Sub ConditionsPointAtTheMovedPensAndFollowTheExistingNumbers()
        Migrate()
        ' Old fields are reordered into the new title. CUTTERNO follows the moved pens (1 to 2, 2
        ' to 3), CUTSPEED is ten times the old value (20 to 200), UNIT is 1, and CUTDIR, RPM and
        ' ZSPEED are 0.
        Assert.Equal({"CONDNO,UNIT,TOOLNO,CUTTERNO,CUTPRESS,CUTDOWN,CUTSPEED,CUTCOUNT,CUTDIR,RPM,ZSPEED", "1,1,1,2,100,0,200,1,0,0,0", "2,1,1,3,150,1,250,2,0,0,0"}, Lines("Conditions.csv"))
        Migrate()
        ' The second run numbers conditions 3 and 4 and points them at that run's pens 4 and 5.
        Assert.Equal({"3,1,1,4,100,0,200,1,0,0,0", "4,1,1,5,150,1,250,2,0,0,0"}, Lines("Conditions.csv").Skip(3))
    End Sub

    <Fact>
    Public Sub ConditionNamesAreMadeFromMaterialAndThickness()
        Migrate()
        Migrate()
        Dim names = Lines("OutputConditionNameData.csv")
        Assert.Equal("CONDNO,CONDNAME", names(0))
        ' The regex removes the "[CAM1]_" prefix and the final "_" with 14 digits. What remains is
        ' the number plus the material and thickness named by each old row's MATID and
        ' THICKNESSID, for example 1,1 gives Paper_0.3.
        Assert.Equal({"1,Paper_0.3", "2,Cardboard_1.0", "3,Paper_0.3", "4,Cardboard_1.0"}, names.Skip(1).Select(Function(l) Regex.Replace(l, "^(\d+),\[CAM1\]_(.*)_\d{14}$", "$1,$2")))
    End Sub

    <Fact>
    Public Sub CondSetRowsHaveTheFieldsOfTheNewTitle()
        Migrate()
        ' The header and both rows have 56 fields.
        Assert.Equal({56, 56, 56}, Lines("MyCondSet.csv").Select(Function(l) l.Split(","c).Length))
        Migrate()
        Dim rows = Lines("MyCondSet.csv").Select(Function(l) l.Split(","c)).ToArray()
        Dim title = rows(0)
        ' Row 4 is the second run's condition 4, taken from old row 2, so old column k holds 200 +
        ' k.
        Dim last = rows(4)
        Assert.Equal(56, last.Length)
        Assert.Equal("4", last(0))
        ' SITAFLAG takes old column 15, Unit2DEG1 old column 28 (subDEG1), the circle cut fields old columns 34 and 35.
        Assert.Equal({"215", "228", "234", "235"}, {last(Array.IndexOf(title, "SITAFLAG")), last(Array.IndexOf(title, "Unit2DEG1")), last(Array.IndexOf(title, "CircleCutCountDiameter")), last(Array.IndexOf(title, "CircleCutCountPlusCutTimes"))})
    End Sub

    ''' <summary>With the shipped MGTool.CFG, into a series folder as Camlink2 saves it: its templates' titles, every row ending with a comma.</summary>
    <Fact>
    Public Sub ShippedSettingsMigrateIntoTheFolderCamlink2Wrote()
        ' The shipped MGTool.CFG is copied from the test output into the install folder's
        ' MigrationTool folder before it is read.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "MGTool.CFG"), Path.Combine(tmp, "MigrationTool", "MGTool.CFG"))
        SubRoutine.CFGFileRead()
        ' Titles come from the DataBase templates next to the test binaries.
        Dim title = Function(name As String) File.ReadLines(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "DataBase", name)).First()
        Dim rows As New Dictionary(Of String, String) From {{"Conditions.csv", "1,0,319,0,60,0,10,1,0,0,0,0,0,"}, {"MyCondSet.csv", "1," & String.Join(",", Enumerable.Repeat("7", 69)) & ","}, {"OutputConditionNameData.csv", "1,Vinyl A,"}}
        For Each row In rows
            ' CreateDirectory returns the folder, so the series folder is created before each
            ' existing file is written into it.
            File.WriteAllLines(Path.Combine(Directory.CreateDirectory(Path.Combine(settings, series)).FullName, row.Key), {title(row.Key), row.Value})
        Next
        Migrate()
        For Each row In rows
            ' Existing rows keep their values and lose only the trailing comma. The headers stay
            ' those of the templates.
            Assert.Equal({title(row.Key), row.Value.TrimEnd(","c)}, Lines(row.Key).Take(2))
        Next
        ' Migrated rows have every field of the new titles.
        Assert.Equal("2,1,1,2,100,0,200,1,0,0,0,0,0", Lines("Conditions.csv")(2))
        Assert.Equal(70, Lines("MyCondSet.csv")(2).Split(","c).Length)
    End Sub

    <Fact>
    Public Sub SettingsFileOverridesTheDefaultsItNames()
        ' A minimal CFG: a version, two old-title settings, and HEIGHT set to "No".
        File.WriteAllLines(Path.Combine(tmp, "MigrationTool", "MGTool.CFG"), {"[System]", "Version=2.0.0", "[Setting]", "PenTitle_Old=PENNO,PENNAME", "PenColNum_Old=2", "[MyPens]", "HEIGHT=No"})
        SubRoutine.CFGFileRead()
        Assert.Equal("2.0.0", SubRoutine.CFGFileData.System.Version)
        Assert.Equal("PENNO,PENNAME", SubRoutine.CFGFileData.Setting.PenTitle_Old)
        ' 2S is a Short literal, matching the field's type.
        Assert.Equal(2S, SubRoutine.CFGFileData.Setting.PenColNum_Old)
        ' "No" is read as an empty value; keys not in the file keep their defaults.
        Assert.Equal("", SubRoutine.CFGFileData.MyPens.HEIGHT)
        ' DIAMETER and JokenColNum_New are not in the file, so they keep the values from
        ' InitializeCFGFileData.
        Assert.Equal("7,0,1", SubRoutine.CFGFileData.MyPens.DIAMETER)
        Assert.Equal(11S, SubRoutine.CFGFileData.Setting.JokenColNum_New)
    End Sub

    <Fact>
    Public Sub ModelsAreListedOncePerSeriesWithoutCFX()
        Directory.CreateDirectory(Path.Combine(tmp, "MachineCFGFile"))
        For Each model In {"A:S2", "B:S1", "C:S1", "D:CFX"}
            ' Each "model:series" pair is split on the colon into a .cfg with that Model and
            ' SeriesName.
            File.WriteAllLines(Path.Combine(tmp, "MachineCFGFile", model.Split(":"c)(0) & ".cfg"), {"[Config]", "Model=" & model.Split(":"c)(0), "SeriesName=" & model.Split(":"c)(1)})
        Next
        ' The scan may change the working directory, so it is restored in Finally.
        Dim cwd = Directory.GetCurrentDirectory()
        Try
            GetType(MigTool_frm).GetMethod("CheckCFGFileSeriesName", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, Nothing)
        Finally
            Directory.SetCurrentDirectory(cwd)
        End Try
        ' S1 appears once though two models use it, CFX is left out, and S1 comes before S2
        ' although model A is S2. The series added in the constructor is no longer listed.
        Assert.Equal({"S1", "S2"}, form.PlotterName_ComboBox.Items.Cast(Of String)())
        ' The first listed series is selected.
        Assert.Equal("S1", form.PlotterName_ComboBox.SelectedItem)
    End Sub
End Class

Imports Project1

' The program keeps its state in modules, so no two test classes of this assembly run at once.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The start-up settings as MDIForm1 loads them: CAMLINK.INI in the documents folder, the chosen
''' machine's .cfg from MachineCFGFile and the series folder made from the DataBase templates.
''' </summary>
Public Class StartupSettingsTests
    Implements IDisposable

    ''' <summary>
    ''' Each test instance gets its own temp folder. "N" formats the GUID as 32 hex digits with no
    ''' dashes. The constructor points PlotModule.EsMyDocFolder at it, so CAMLINK.INI and the series
    ''' folders are written there and not in the real documents folder.
    ''' </summary>
    Private ReadOnly docFolder As String = Path.Combine(Path.GetTempPath(), "p1start" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' Captured when the instance is built, so Dispose can put back the working directory if the
    ''' code under test changes it.
    ''' </summary>
    Private ReadOnly oldDir As String = Environment.CurrentDirectory

    ''' <summary>
    ''' xUnit builds a new instance for each fact, so every test starts with default INI and CFG
    ''' data and an empty documents folder. The folder must exist before EsMyDocFolder points at it.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(docFolder)
        PlotModule.EsMyDocFolder = docFolder
        M_main.InitializeINIFileData()
        M_main.InitializeCFGFileData()
    End Sub

    ''' <summary>
    ''' Clears INIReadFirst because a read that finds no file sets it True, and the module state is
    ''' shared with later tests. Then deletes the folder and its contents.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.CurrentDirectory = oldDir
        M_main.INIReadFirst = False
        Directory.Delete(docFolder, True)
    End Sub

    <Fact>
    Public Sub IniWrittenOnCloseIsReadBackAtStart()
        ' Changes one field in each of three INI sections before writing, so the read-back checks
        ' cover more than one section.
        M_main.INIFileData.Plotter.UsePlotter = "HPGL"
        M_main.INIFileData.Communication.PortType = "LAN"
        M_main.INIFileData.Other.SamePointWidth = 0.5
        M_main.INIFileWrite()

        ' Resetting to defaults first proves the values after INIFileRead come from the file. The
        ' next assert confirms UsePlotter is back to "CFXSeries".
        M_main.InitializeINIFileData()
        Assert.Equal("CFXSeries", M_main.INIFileData.Plotter.UsePlotter)
        M_main.INIFileRead()

        Assert.False(M_main.INIReadFirst)
        Assert.Equal("HPGL", M_main.INIFileData.Plotter.UsePlotter)
        Assert.Equal("LAN", M_main.INIFileData.Communication.PortType)
        ' 0.5 is exact in Single, so plain equality holds after the text round trip.
        Assert.Equal(0.5F, M_main.INIFileData.Other.SamePointWidth)
        ' Baudrate was never set, so it reads back as its default of 9600.
        Assert.Equal(9600, M_main.INIFileData.Communication.Baudrate)
    End Sub

    <Fact>
    Public Sub FirstStartWithoutIniKeepsDefaultsAndOpensSetup()
        ' The fresh folder holds no CAMLINK.INI. The read sets INIReadFirst and leaves the
        ' defaults unchanged.
        M_main.INIFileRead()

        Assert.True(M_main.INIReadFirst)
        Assert.Equal("CFXSeries", M_main.INIFileData.Plotter.UsePlotter)
    End Sub

    <Fact>
    Public Sub NewSeriesFolderGetsTheFourTemplates()
        ' SeriesName names the subfolder that MakeMachineDBFile creates under the documents
        ' folder.
        M_main.CFGFileData.Config.SeriesName = "HPGL"
        M_main.MakeMachineDBFile()

        For Each name In {"Conditions.csv", "MyCondSet.csv", "OutputConditionNameData.csv", "FavSettings.csv"}
            Assert.True(File.Exists(Path.Combine(docFolder, "HPGL", name)), name)
        Next
        Assert.Equal(PlotModule.JokenTitle, File.ReadAllLines(Path.Combine(docFolder, "HPGL", "Conditions.csv"))(0))
    End Sub

    <Fact>
    Public Sub ExistingSeriesFolderOnlyGetsMissingFavourites()
        ' With the series folder already present, MakeMachineDBFile adds only FavSettings.csv and
        ' does not write Conditions.csv.
        Directory.CreateDirectory(Path.Combine(docFolder, "HPGL"))
        M_main.CFGFileData.Config.SeriesName = "HPGL"
        M_main.MakeMachineDBFile()

        Assert.True(File.Exists(Path.Combine(docFolder, "HPGL", "FavSettings.csv")))
        Assert.False(File.Exists(Path.Combine(docFolder, "HPGL", "Conditions.csv")))
    End Sub
End Class

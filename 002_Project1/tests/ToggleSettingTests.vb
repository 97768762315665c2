Imports Project1

''' <summary>
''' Runs in MenuEditTests (same start-up). The plotter size toggle asks the LAN plotter for its
''' status (GetLANSTAT through the LANFunction stand-in, whose status record is the file
''' "plotter1.status" beside the plotter's file). The menu item is enabled only while no drawing is
''' open, so its handler is called.
''' </summary>
Partial Public Class MenuEditTests
    <Fact>
    Public Sub ToggleSetting_TakesThePlottersReportedSizeAndGivesItBack()
        Dim portDir = Path.Combine(Path.GetTempPath(), "p1lan" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(portDir, "LAN"))
        File.WriteAllText(Path.Combine(portDir, "LAN", "plotter1"), "")
        ' Scan 900 mm (bytes 56-57), feed 1200 mm (58-59), cut set 2 (60), table expansion 1 (79).
        Dim rec(987) As Byte
        rec(56) = 3 : rec(57) = 132 : rec(58) = 4 : rec(59) = 176 : rec(60) = 2 : rec(79) = 1
        File.WriteAllBytes(Path.Combine(portDir, "LAN", "plotter1.status"), rec)
        Environment.SetEnvironmentVariable("CAMLINK_PORT_DIR", portDir)
        Dim ini = M_main.INIFileData, docs = PlotModule.EsMyDocFolder
        M_main.INIFileData.Communication.ComIPAddressFlag = False
        M_main.INIFileData.Communication.PortName = "plotter1"
        PlotModule.EsMyDocFolder = portDir
        Try
            main.toggle_setting_menu_Click(main.toggle_setting_menu, EventArgs.Empty)
            Assert.Equal({1200.0F, 900.0F}, {M_main.INIFileData.Plotter.UserWidth, M_main.INIFileData.Plotter.UserHeight})
            Assert.Equal(Project1.My.Resources.str0721, main.toggle_setting_menu.Text)

            main.toggle_setting_menu_Click(main.toggle_setting_menu, EventArgs.Empty)
            Assert.Equal({M_main.CFGFileData.Config.Width, M_main.CFGFileData.Config.Height}, {M_main.INIFileData.Plotter.UserWidth, M_main.INIFileData.Plotter.UserHeight})
            Assert.Equal(Project1.My.Resources.str0714, main.toggle_setting_menu.Text)
        Finally
            M_main.INIFileData = ini
            PlotModule.EsMyDocFolder = docs
            Directory.Delete(portDir, True)
        End Try
    End Sub
End Class

Imports Project1

''' <summary>
''' Runs in MenuEditTests (same start-up). Help → topics opens the manual's web page: under Mono through
''' xdg-open, here the web-browser stand-in of stubs/Browser, which records the address in BROWSER_LOG.
''' </summary>
Partial Public Class MenuEditTests
    <Fact>
    Public Sub HelpTopicsOpensTheManualPage()
        Dim log = Path.Combine(Path.GetTempPath(), "p1help" & Guid.NewGuid().ToString("N") & ".log")
        Dim stubs = Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "Browser"))
        Dim oldPath = Environment.GetEnvironmentVariable("PATH")
        Environment.SetEnvironmentVariable("PATH", stubs & Path.PathSeparator & oldPath)
        Environment.SetEnvironmentVariable("BROWSER_LOG", log)
        Try
            main.help_menu.PerformClick()

            Dim waited = Stopwatch.StartNew()
            Do Until (File.Exists(log) AndAlso File.ReadAllText(log).EndsWith(vbLf)) OrElse waited.ElapsedMilliseconds > 10000
                Threading.Thread.Sleep(50)
            Loop
            Assert.EndsWith("args=[https://jp.cutter-vendor.example/manual/download-manual.html]", File.ReadAllText(log).TrimEnd())
        Finally
            Environment.SetEnvironmentVariable("PATH", oldPath)
            Environment.SetEnvironmentVariable("BROWSER_LOG", Nothing)
            File.Delete(log)
        End Try
    End Sub
End Class

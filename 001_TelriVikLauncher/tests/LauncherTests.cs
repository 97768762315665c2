/*
 * Checks the launcher end to end. Mode strings are mapped to application classes, and the exact
 * program path and argument string handed to children are checked. A real child is started and
 * waited for, a browser is opened, the update settings file round-trips in launch order, and an
 * update package is unpacked and its updater run. Subclasses override AppExecute to record the
 * start instead of running it, or to reach it directly. Every test shares the InitData and
 * ActionInfoLauncher singletons and process environment variables set once in the static
 * constructor. That shared state is why parallel test runs are switched off.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using NorreRa.Archive;
using NorreRa.ComConst;
using NorreRa.Initialize;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace TelriVik.Launcher.Tests
{
    /// <summary>AppUserRegistLicenseExe whose child start is recorded instead of run.</summary>
    class RecordedLicense : AppUserRegistLicenseExe
    {
        public string App, Arg;
        public int ExitCode;
        /// <summary>
        /// Replaces the real child start. The program and argument string are kept for the asserts,
        /// and the preset ExitCode decides what processStart sees.
        /// </summary>
        protected override int AppExecute(string appName, string arg, string directory, bool isWaitExit, bool isWindowdisp)
        {
            App = appName; Arg = arg;
            return ExitCode;
        }
    }

    /// <summary>AppProfileManagerExe whose child start is recorded instead of run (1: started, not waited for).</summary>
    class RecordedProfileManager : AppProfileManagerExe
    {
        public string App, Arg;
        protected override int AppExecute(string appName, string arg, string directory, bool isWaitExit, bool isWindowdisp)
        {
            App = appName; Arg = arg;
            // Returns 1, the value of AppExecRC.EXEC_END_SUCC, so the caller treats the start as
            // successful.
            return 1;
        }
    }

    /// <summary>Starts one child through the launcher's own AppExecute.</summary>
    class ChildStart : AbAppExecute
    {
        public string App, Arg;
        public int ExitCode;
        public override bool processStart()
        {
            // Passes no working directory and asks to wait for the end with the window shown, so
            // ExitCode holds the child's real exit status.
            ExitCode = AppExecute(App, Arg, null, true, true);
            return true;
        }
    }

    public class LauncherTests
    {
        static readonly string Work = Path.Combine(Path.GetTempPath(), "launcher-tests");
        static readonly string Client = Path.Combine(Work, "Client");
        static readonly string CallsLog = Path.Combine(Work, "calls.log");

        static LauncherTests()
        {
            // Removes anything a previous run left, such as packages, logs or saved settings, so
            // later existence checks start from an empty folder.
            if (Directory.Exists(Work)) Directory.Delete(Work, true);
            Directory.CreateDirectory(Path.Combine(Work, "ProductsInfo"));
            // The file named by REG_KEY_BINDIR holds the RIP Bin folder followed by a newline. The
            // profile-manager test expects its batch path to start with this folder.
            File.WriteAllText(Path.Combine(Work, "ProductsInfo", AbComConst.REG_KEY_BINDIR), Path.Combine(Work, "Rip", "Bin") + "\n");
            Environment.SetEnvironmentVariable("NTWEBCLIENT_DIR", Path.Combine(Work, "ntweb"));
            Environment.SetEnvironmentVariable("NTWEBCLIENT_LOG_FILE", Path.Combine(Work, "NtWebClient.log"));
            Environment.SetEnvironmentVariable("CHILD_CALLS_LOG", CallsLog);

            // These singleton values are shared by every test; each test then sets only the mode
            // and arguments it needs.
            InitData.Instance.LogOutInstance = new AppInitializeLauncher();
            InitData.Instance.RegRLP = "RIP";
            InitData.Instance.RegWeb = "WEB";
            InitData.Instance.AcsHKLM = false;
            InitData.Instance.ProductsInfoDirPath = Path.Combine(Work, "ProductsInfo");
            ActionInfoLauncher.Instance.ZenravikClientPath = Client;
            ActionInfoLauncher.Instance.RipPath = Path.Combine(Work, "Rip");
        }

        [Theory]
        [InlineData(AbComConst.MODE_PRINTERMANAGER, typeof(AppRIPExe))]
        [InlineData(AbComConst.MODE_CAMLINK2_LICENSE, typeof(AppUserRegistLicenseExe))]
        [InlineData(AbComConst.MODE_SIMPLEPOP_UNINST_LICENSE, typeof(AppUninstLicense))]
        [InlineData(AbComConst.MODE_LAUNCHUPDATE, typeof(AppProgramUpMulti))]
        [InlineData("nosuchmode", null)]
        public void CreateAppliMode_PicksTheClassOfTheMode(string mode, Type expected)
        {
            InitData.Instance.ModeElleren = mode;

            AbAppExecute app = new ActionLauncher().createAppliMode();

            // For an unknown mode, createAppliMode gives null, so the comparison is made on the
            // type or on null.
            Assert.Equal(expected, app == null ? null : app.GetType());
        }

        [Fact]
        public void ProductLicence_ForSimplePopExe_AsksForTheSimplePopLicence_AndARefusalFails()
        {
            InitData.Instance.ModeElleren = AbComConst.MODE_SIMPLEPOPEXE;
            // Exit code 2 from the license child is expected to make processStart return false.
            var lic = new RecordedLicense { ExitCode = 2 };

            Assert.False(lic.processStart());

            Assert.Equal(Client + "\\Bin\\AppWebcLicense.exe", lic.App);
            // Fragments appear in the order -r, -w, -pi, -nlm, -m, each followed by its space. The
            // -nlm fragment comes from AcsHKLM being false, and the mode is the SimplePop license
            // mode rather than the SimplePop mode that was set.
            Assert.Equal("-r:RIP -w:WEB -pi:\"" + InitData.Instance.ProductsInfoDirPath + "\" -nlm -m:" + AbComConst.MODE_SIMPLEPOP_LICENSE + " ", lic.Arg);
        }

        [Fact]
        public void ProfileManager7_StartsTheBatchOfTheBinFolder_AndReportsSuccess()
        {
            InitData.Instance.ModeElleren = AbComConst.MODE_PROFILEMANAGER7;
            // Expected split: the -f:pm.bat part becomes the program started from
            // Bin\AppProfileManager, and the rest, "-all", is passed as its argument.
            InitData.Instance.ArgBat = "-f:pm.bat -all";
            var pm = new RecordedProfileManager();

            Assert.True(pm.initializeApp());
            Assert.True(pm.processStart());

            Assert.Equal(Path.Combine(Work, "Rip", "Bin") + "\\AppProfileManager\\pm.bat", pm.App);
            Assert.Equal("-all", pm.Arg.Trim());
        }

        [Fact]
        public void WaitedForChild_ThatWritesMoreThanThePipeHolds_IsWaitedToItsEnd()
        {
            // The child writes 200000 bytes to standard output and then exits with status 3.
            var child = new ChildStart { App = "/bin/sh", Arg = "-c \"head -c 200000 /dev/zero; exit 3\"" };

            // Run on a task with a 30-second limit, so a start that never returns fails the test
            // instead of stalling the run.
            Assert.True(System.Threading.Tasks.Task.Run(() => child.processStart()).Wait(30000));
            Assert.Equal(3, child.ExitCode);
        }

        [Fact]
        public void AgLicensePage_OpensTheAgencyPageInTheBrowser()
        {
            // the web-browser stand-in, reached as xdg-open on PATH; it records the address in BROWSER_LOG
            string log = Path.Combine(Work, "browser.log");
            string oldPath = Environment.GetEnvironmentVariable("PATH");
            // The folder five levels above the test binaries is put first on PATH, so its xdg-open
            // is found before any other.
            Environment.SetEnvironmentVariable("PATH", Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory,
                "..", "..", "..", "..", "..", "stubs", "Browser")) + Path.PathSeparator + oldPath);
            Environment.SetEnvironmentVariable("BROWSER_LOG", log);
            try
            {
                InitData.Instance.ModeElleren = AbComConst.MODE_AGLICENSEPAGE;

                Assert.True(new ActionLauncher().createAppliMode().processStart());

                var waited = System.Diagnostics.Stopwatch.StartNew();
                // processStart returns before the browser has written its log, so the log is
                // polled every 50 ms for up to 10 seconds until it ends with a newline.
                while (!(File.Exists(log) && File.ReadAllText(log).EndsWith("\n")) && waited.ElapsedMilliseconds < 10000)
                {
                    System.Threading.Thread.Sleep(50);
                }
                Assert.EndsWith("args=[" + ActionInfoLauncher.AGENCY_URL + "]", File.ReadAllText(log).TrimEnd());
            }
            finally
            {
                // Restored in finally so later tests see the original PATH even when an assert
                // fails.
                Environment.SetEnvironmentVariable("PATH", oldPath);
                Environment.SetEnvironmentVariable("BROWSER_LOG", null);
            }
        }

        [Fact]
        public void UpdateSetting_SavedThenLoaded_ComesBackInLaunchOrder()
        {
            var xml = new LauncherSettingXml();
            // Added in the reverse of their LaunchOrder, so the ordered result proves that
            // LoadSettingXml sorts and not just that it preserves file order.
            xml.UpdateLaunchCtrls.Add(new UpdateLaunchCtrl { ProductName = "B", LaunchOrder = 2, UpdateDir = "DirB", UpdaterName = "u.exe", IsWait = true });
            xml.UpdateLaunchCtrls.Add(new UpdateLaunchCtrl { ProductName = "A", LaunchOrder = 1, UpdateDir = "DirA", UpdaterName = "a.exe", IsOwner = true, IsSearchDir = true });
            string path = Path.Combine(Work, "setting.xml");
            new XmlIO_UpdateLaunchCtrl().SaveXml(path, xml);
            InitData.Instance.AppSettingPath = path;

            List<UpdateLaunchCtrl> list = new AppProgramUpMulti().LoadSettingXml();

            Assert.Equal(new[] { "A", "B" }, list.Select(c => c.ProductName));
            Assert.Equal(new[] { "DirA", "DirB" }, list.Select(c => c.UpdateDir));
            Assert.Equal(new[] { "a.exe", "u.exe" }, list.Select(c => c.UpdaterName));
            Assert.Equal(new[] { true, false }, list.Select(c => c.IsOwner));
            Assert.Equal(new[] { true, false }, list.Select(c => c.IsSearchDir));
            // Flags not set in the initializer come back false, which also checks that defaults
            // survive the save and load.
            Assert.Equal(new[] { false, true }, list.Select(c => c.IsWait));
        }

        [Fact]
        public void UpdatePackage_IsUnpacked_Removed_AndItsUpdaterRun()
        {
            string pkgDir = Path.Combine(Client, "Download", "Program", "Upd");
            string content = Path.Combine(Work, "pkg");
            Directory.CreateDirectory(pkgDir);
            Directory.CreateDirectory(content);
            File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ChildProgram.exe"), Path.Combine(content, "Updater.exe"));
            // Named "001" plus the update extension inside Download\Program\Upd; the folder
            // matches the UpdateDir "Upd" of the entry below.
            string pkg = Path.Combine(pkgDir, "001" + AbComConst.UPDATE_FILE_NAME_EXTENSION);
            Assert.True(RLArchive.Compress_rlarp(pkg, content));
            var list = new List<UpdateLaunchCtrl> {
                new UpdateLaunchCtrl { ProductName = "P", LaunchOrder = 1, UpdateDir = "Upd", UpdaterName = "Updater.exe", IsWait = true } };
            var up = new AppProgramUpMulti();

            Assert.True(up.IsUpdate(list));
            up.AppUpdate(list);

            // The package is expected to be unpacked under the temporary folder's
            // UNZIP_TEMP_FOLDER, in "UPD".
            string unzip = Path.Combine(Path.GetTempPath(), AbComConst.UNZIP_TEMP_FOLDER, "UPD");
            Assert.NotEmpty(Directory.GetFiles(unzip, "Updater.exe", SearchOption.AllDirectories));
            Assert.False(File.Exists(pkg));
            // After the update, the package is gone, so IsUpdate reports nothing left to do.
            Assert.False(up.IsUpdate(list));
            // The copied ChildProgram.exe is expected to append its own name and arguments to the
            // file named by CHILD_CALLS_LOG.
            Assert.StartsWith("Updater ", File.ReadAllText(CallsLog));
        }
    }
}

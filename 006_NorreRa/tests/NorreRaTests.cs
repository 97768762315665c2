/*
 * These xUnit tests cover argument parsing into InitData, the file-backed registry, localisation,
 * licence refusal and coded XML parameter storage. Parallel execution is disabled at assembly
 * level because every test shares the InitData singleton and the process environment variables.
 * The static constructor runs once before any test: it wipes and recreates a temp work folder,
 * points the library's environment variables and products folder into it, and installs
 * TestInitialize as the log target.
 */
using System;
using System.Globalization;
using System.IO;
using System.Threading;
using NorreRa.Code;
using NorreRa.ComConst;
using NorreRa.Initialize;
using NorreRa.License.Confirm;
using NorreRa.Localize;
using NorreRa.Properties.Resource;
using NorreRa.RegFile;
using NorreRa.XmlParam;
using NorreRa.XmlParam.EllerenProxy;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace NorreRa.Tests
{
    /// <summary>The program's own initialiser shape: the log goes through AbAppInitialize.</summary>
    class TestInitialize : AbAppInitialize
    {
        /// <summary>
        /// i_ModuleName is the module name the AbAppInitialize logger writes under.
        /// </summary>
        public override void setModuleName() { i_ModuleName = "NorreRa.Tests"; }
    }

    public class NorreRaTests
    {
        static readonly string Work;

        static NorreRaTests()
        {
            // The folder sits under the user's temp path, so runs do not need any install
            // location.
            Work = Path.Combine(Path.GetTempPath(), "norrera-tests");
            if (Directory.Exists(Work)) Directory.Delete(Work, true);     // no licence store from an earlier run
            Directory.CreateDirectory(Work);
            // These are set in-process before any library code runs, so the library sees them as
            // if they were inherited.
            Environment.SetEnvironmentVariable("NTWEBCLIENT_DIR", Path.Combine(Work, "ntweb"));
            Environment.SetEnvironmentVariable("NTWEBCLIENT_LOG_FILE", Path.Combine(Work, "NtWebClient.log"));
            InitData.Instance.LogOutInstance = new TestInitialize();
            // This is set before any test reads the property, so the environment variable lookup
            // in the getter never happens during tests.
            InitData.Instance.GaltenexProductsPath = Path.Combine(Work, "products");
        }

        [Fact]
        public void StartArguments_AreParsedIntoInitData()
        {
            var init = new TestInitialize();
            // Options use the form "-x:value". The quotes around run.bat are stripped, "-ad"
            // without a value is stored whole in ModeAdvance, and "-nlm" sets AcsHKLM to false.
            string[] args = { "-m:" + AbComConst.MODE_RIPEXE, "-r:RipKey", "-w:WebKey", "-b:\"run.bat\"",
                              "-pi:" + Work, "-i:setting.xml", "-ad", "-nlm" };

            Assert.True(init.ArgNativeInitilize(AbComConst.NT_LOG_ST_LANC, args));

            InitData d = InitData.Instance;
            Assert.Equal(AbComConst.MODE_RIPEXE, d.ModeElleren);
            Assert.Equal("RipKey", d.ArgRegRLP);
            Assert.Equal(AbComConst.REG_KEY_ROOT + "RipKey", d.RegRLP);
            Assert.Equal(AbComConst.REG_KEY_ROOT + "WebKey", d.RegWeb);
            Assert.Equal("run.bat", d.ArgBat);
            Assert.Equal(Work, d.ProductsInfoDirPath);
            Assert.Equal("setting.xml", d.AppSettingPath);
            Assert.Equal("-ad", d.ModeAdvance);
            Assert.False(d.AcsHKLM);
            // The XML parameter I/O picks up the registry key path that "-w" set.
            Assert.Equal(AbComConst.REG_KEY_ROOT + "WebKey", d.XmlParmIOInstance.getRegkey());
        }

        [Fact]
        public void RegFileAccess_UserEntries_LiveInFilesUnderTheProductsFolder()
        {
            var reg = new RegFileAccess();
            string key = AbComConst.REG_KEY_ROOT + "RipKey";
            // The entry is stored as a file named after the value name, inside a folder named
            // after the last key part under the products path.
            Directory.CreateDirectory(Path.Combine(InitData.Instance.GaltenexProductsPath, "RipKey"));

            Assert.Equal(AbComConst.NT_SUCCESS, reg.SetSzEntry(AbComConst.RLP_ADMIN_CHECK_USERS, AbComConst.REG_LOCAL_MACHINE, key, AbComConst.REG_KEY_RIP_VERSION, "7.1"));
            Assert.True(File.Exists(Path.Combine(InitData.Instance.GaltenexProductsPath, "RipKey", AbComConst.REG_KEY_RIP_VERSION)));

            string value;
            Assert.Equal(AbComConst.NT_SUCCESS, reg.GetSzEntry(AbComConst.RLP_ADMIN_CHECK_USERS, AbComConst.REG_LOCAL_MACHINE, key, AbComConst.REG_KEY_RIP_VERSION, out value));
            Assert.Equal("7.1", value);

            // After deletion the entry is gone, and reading it returns NT_FAILED (0) instead of an
            // empty value.
            Assert.Equal(AbComConst.NT_SUCCESS, reg.DelEntry(AbComConst.RLP_ADMIN_CHECK_USERS, AbComConst.REG_LOCAL_MACHINE, key, AbComConst.REG_KEY_RIP_VERSION));
            Assert.False(reg.IsExistEntry(AbComConst.RLP_ADMIN_CHECK_USERS, AbComConst.REG_LOCAL_MACHINE, key, AbComConst.REG_KEY_RIP_VERSION));
            Assert.Equal(AbComConst.NT_FAILED, reg.GetSzEntry(AbComConst.RLP_ADMIN_CHECK_USERS, AbComConst.REG_LOCAL_MACHINE, key, AbComConst.REG_KEY_RIP_VERSION, out value));
        }

        [Fact]
        public void Localizer_LooksUpKeysInTheUiLanguage()
        {
            // The UI culture is saved and restored in finally so that the other tests keep the
            // thread's original language.
            CultureInfo saved = Thread.CurrentThread.CurrentUICulture;
            InitData.Instance.AcsHKLM = false;
            try
            {
                Thread.CurrentThread.CurrentUICulture = new CultureInfo("en-US");
                var literal = new LiteralLocalizer();
                Assert.Equal("Error", literal.getString("CaptionError"));
                // An unknown key returns this fixed placeholder text rather than null or an
                // exception.
                Assert.Equal("[Undefined character]", literal.getString("NoSuchKey"));

                Thread.CurrentThread.CurrentUICulture = new CultureInfo("ja-JP");
                Assert.Equal("ファイルが存在しません。", new MsgLocalizer().getString("WCOM:007"));
            }
            finally
            {
                Thread.CurrentThread.CurrentUICulture = saved;
            }
        }

        [Fact]
        public void ConfirmLicense_RefusesWhenNothingIsLicensed()
        {
            InitData.Instance.ModeElleren = AbComConst.MODE_CONFIRMLICENSE;
            // The mode is set first, then a record with no activation is written, so both checks
            // below see a machine that was never licensed: IsLicense is false and CheckLicenseApp
            // returns 0.
            Assert.True(new PropResourceIO().SetupPropCopyCat());    // the record of a never activated machine

            var confirm = new ConfirmLicense();
            Assert.False(confirm.IsLicense());
            Assert.Equal(AbComConst.APP_LICENSE_AUTHENTICATING, confirm.CheckLicenseApp());
        }

        [Fact]
        public void XmlParamIO_SavesCodedAndLoadsBack()
        {
            Directory.CreateDirectory(Path.Combine(Work, "Env"));
            var io = new XmlParamIO(null);
            int count = 0;

            var saved = new XmlParamProxy();
            Assert.True(saved.Init(Work, false));
            AbXmlParam p = saved;
            // Before the first save no file exists, so the load reports RET_XMLPM_NOTFILE (1).
            Assert.Equal(AbComConst.RET_XMLPM_NOTFILE, io.LoadXmlParam(ref p, ref count, true));

            saved.propUse = true;
            saved.propAddress = "proxy.example";
            saved.propPortNumber = 3128;
            Assert.Equal(AbComConst.RET_XMLPM_SUCCESS, io.SaveXmlParam(saved, true));
            // The address does not appear in plain text in the saved file, which shows that values
            // are written coded.
            Assert.DoesNotContain("proxy.example", File.ReadAllText(saved.propFilePath));

            var loaded = new XmlParamProxy();
            loaded.Init(Work, false);
            p = loaded;
            Assert.Equal(AbComConst.RET_XMLPM_SUCCESS, io.LoadXmlParam(ref p, ref count, true));
            // The load reports through count how many elements it read, and this must equal the
            // record's own element count.
            Assert.Equal(saved.propElementDataCount, count);
            Assert.True(loaded.propUse);
            Assert.Equal("proxy.example", loaded.propAddress);
            Assert.Equal(3128, loaded.propPortNumber);
        }
    }
}

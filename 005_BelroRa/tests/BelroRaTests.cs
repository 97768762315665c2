/*
 * Tests the wizard framework: page history and button state over three pages, and the proxy page
 * loading, saving on OK and dropping on Cancel. It also tests the digit-only text box's key
 * filtering and the data grid's column placement and value sorting. Navigation by OK or Cancel
 * runs through InstanceMainForm.WzdMainFormInterrupt, which the static constructor sets once to an
 * Interrupt. Each test that needs it points Interrupt.Current at its own MainCtrl. Proxy settings
 * are written to and read back from the Env folder under a temporary work folder that is wiped at
 * start.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using BelroRa.DataGridView;
using NorreRa.Initialize;
using NorreRa.Localize;
using NorreRa.XmlParam;
using NorreRa.XmlParam.EllerenProxy;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace BelroRa.Tests
{
    class TestInitialize : NorreRa.Initialize.AbAppInitialize
    {
        public override void setModuleName() { i_ModuleName = "BelroRa.Tests"; }
    }

    /// <summary>A plain wizard page: back button shown from the second page on.</summary>
    class Page : AbWzdCtrl
    {
        public Page(int no, int next, bool last, bool displayOnBack)
        {
            wzdPnlPageNo = no; wzdPnlPageNextNo = next; isLastPanel = last; isDisplayBackCtrl = displayOnBack;
            // The Back button is shown and enabled from page index 1 on, so page 0 never offers
            // Back.
            isBackBtnVisible = no > 0; isBackButton = no > 0; isNextButton = true; isCancelButton = true;
            // The last page labels its Next button "Finish", which the navigation test checks.
            nameNextButton = last ? "Finish" : "Next"; nameBackButton = "Back"; nameCancelButton = "Cancel";
        }
        protected override bool createPanelPage() { objUserControl = new UserControl(); return true; }
        public override bool postProcessing() { return true; }
    }

    class ThreePages : AbWzdCtrlManager
    {
        // page 1 is left out when going back (propIsDisplayBackCtrl false)
        protected override bool createWzdCtrl()
        {
            // Page 1 is registered with displayOnBack false, and page 2 points its next number
            // back to 0.
            return registerWzdCtrls(new Page(0, 1, false, true)) && registerWzdCtrls(new Page(1, 2, false, false))
                && registerWzdCtrls(new Page(2, 0, true, true));
        }
    }

    class ProxyPageOnly : AbWzdCtrlManager
    {
        protected override bool createWzdCtrl()
        {
            var page = new WzdCtrlOptionProxy((int)WzdCtrlOptionProxy.wzCreateMode.def);
            // Page 0 leads to page 0, so after OK or Cancel the same proxy page is shown again and
            // reloaded.
            page.setPageNo(0, 0);
            return registerWzdCtrls(page);
        }
    }

    /// <summary>The caller's main form: a panel and three buttons; OK/Cancel of a page act as Next.</summary>
    class MainCtrl : AbWzdMainFormCtrl, IfWzdMainFormInterrupt
    {
        public MainCtrl(AbWzdCtrlManager manager)
        {
            propForm = new Form { ClientSize = new Size(420, 320) };
            propPanel = new Panel { Bounds = new Rectangle(0, 0, 420, 270) };
            propBackButton = new Button { Bounds = new Rectangle(150, 280, 80, 26) };
            propNextButton = new Button { Bounds = new Rectangle(240, 280, 80, 26) };
            propCancelButton = new Button { Bounds = new Rectangle(330, 280, 80, 26) };
            propForm.Controls.AddRange(new Control[] { propPanel, propBackButton, propNextButton, propCancelButton });
            propWzdCtrlManager = manager;
        }

        public void doNextEvent()
        {
            // Order matters: postProcessing lets the current page save its fields before the move,
            // and preProcessing loads the page that is now shown.
            propWzdCtrlManager.postProcessing();
            setNextPanelPage();
            propWzdCtrlManager.preProcessing();
        }
    }

    /// <summary>InstanceMainForm takes one interrupt for good: it hands on to the wizard of the test.</summary>
    class Interrupt : IfWzdMainFormInterrupt
    {
        /// <summary>
        /// Static because InstanceMainForm keeps one interrupt for the whole run; each test sets
        /// this before clicking.
        /// </summary>
        public static MainCtrl Current;
        public void doNextEvent() { Current.doNextEvent(); }
    }

    class NumBox : tbxNumOnly
    {
        /// <summary>
        /// Calls OnKeyPress directly; Handled set to true means the box rejected the character.
        /// </summary>
        public bool Rejects(char c) { var e = new KeyPressEventArgs(c); OnKeyPress(e); return e.Handled; }
        /// <summary>
        /// ProcessCmdKey returning true means the key combination is consumed and does nothing in
        /// the box.
        /// </summary>
        public bool Swallows(Keys k) { Message m = new Message(); return ProcessCmdKey(ref m, k); }
    }

    class SortGrid : EllerenDataGridView
    {
        public SortGrid() : base(300, 100) { }
        public void Compare(DataGridViewSortCompareEventArgs e) { OnSortCompare(e); }
    }

    public class BelroRaTests : IfEllerenDataGridViewEvents
    {
        static readonly string Work = Path.Combine(Path.GetTempPath(), "belrora-tests");

        static BelroRaTests()
        {
            if (Directory.Exists(Work)) Directory.Delete(Work, true);
            Directory.CreateDirectory(Path.Combine(Work, "Env"));
            Environment.SetEnvironmentVariable("NTWEBCLIENT_DIR", Path.Combine(Work, "ntweb"));
            Environment.SetEnvironmentVariable("NTWEBCLIENT_LOG_FILE", Path.Combine(Work, "NtWebClient.log"));
            InitData.Instance.LogOutInstance = new TestInitialize();
            InitData.Instance.AcsHKLM = false;     // install folder: the one above the program's (Localize there)
            // Set once here so page buttons can reach whichever MainCtrl the current test
            // registers in Interrupt.Current.
            InstanceMainForm.WzdMainFormInterrupt = new Interrupt();
        }

        void IfEllerenDataGridViewEvents.doLinkClickEvent(int row) { }

        [Fact]
        public void Wizard_KeepsThePageHistory_AndSetsTheButtonsOfEachPage()
        {
            var main = new MainCtrl(new ThreePages());
            // Shown first because a WinForms control reports Visible false while its form is
            // hidden, which would hide the Back button state.
            main.propForm.Show();
            main.create();
            // Kept so the return to page 0 can be checked as the same control instance, not a new
            // one.
            Control first = main.propPanel.Controls[0];
            Assert.False(main.propBackButton.Visible);
            Assert.Equal("Next", main.propNextButton.Text);

            Assert.True(main.setNextPanelPage());
            Assert.True(main.propBackButton.Visible && main.propBackButton.Enabled);
            Assert.True(main.setNextPanelPage());
            Assert.Equal("Finish", main.propNextButton.Text);

            Assert.True(main.setBackPanelPage());          // page 1 is not shown on the way back
            Assert.Same(first, main.propPanel.Controls[0]);
            Assert.False(main.propBackButton.Visible);
            Assert.True(main.propWzdCtrlManager.IsFirstPanelPage());

            main.setNextPanelPage();
            main.setNextPanelPage();
            Assert.False(main.setNextPanelPage());         // Next on the last page closes the wizard
            Assert.False(main.propForm.Visible);
        }

        [Fact]
        public void ProxyPage_LoadsTheSettings_SavesOnOk_AndDropsOnCancel()
        {
            XmlParamProxy proxy = InitData.Instance.ParamProxyInstance;
            Assert.True(proxy.Init(Work, false));
            // Written to the file before the page opens, so the values the page shows can only
            // have come from loading.
            proxy.propUse = true; proxy.propAddress = "proxy.example"; proxy.propPortNumber = 3128;
            proxy.propAccount = true; proxy.propUser = "user1"; proxy.propPassword = "pw1";
            InitData.Instance.XmlParmIOInstance.SaveXmlParam(proxy, true);

            var main = new MainCtrl(new ProxyPageOnly());
            Interrupt.Current = main;
            main.propForm.Show();
            main.create();
            Assert.True(main.propWzdCtrlManager.preProcessing());
            var page = (WzdPanelPageOptProxy)main.propPanel.Controls[0];
            Assert.Equal("proxy.example", page.IpAddress);
            Assert.Equal(3128, page.PortNumber);
            Assert.True(page.ProxyUse && page.AccountUse);
            Assert.Equal("user1", page.UserName);

            page.IpAddress = "edited.local";
            page.PortNumber = 8081;
            // The OK button is found by its localized caption, and clicking it runs the page's
            // save followed by the interrupt's next cycle.
            Button(page, "btnOK").PerformClick();
            Assert.Equal("edited.local", Saved().propAddress);
            Assert.Equal(8081, Saved().propPortNumber);

            // Read again from the panel after the cycle that OK triggered, so the edit goes to the
            // page now shown.
            page = (WzdPanelPageOptProxy)main.propPanel.Controls[0];
            page.IpAddress = "dropped.local";
            Button(page, "btnCancel").PerformClick();
            // Cancel leaves the file at the value saved by OK.
            Assert.Equal("edited.local", Saved().propAddress);
            main.propForm.Close();
        }

        [Fact]
        public void NumOnlyBox_TakesDigitsAndBackspace_AtMostNine_AndNoPaste()
        {
            var box = new NumBox();

            Assert.False(box.Rejects('7'));
            Assert.True(box.Rejects('a'));
            Assert.False(box.Rejects('\b'));
            // Nine digits fill the box: another digit is rejected, and backspace is still
            // accepted.
            box.Text = "123456789";
            Assert.True(box.Rejects('1'));
            Assert.False(box.Rejects('\b'));
            Assert.True(box.Swallows(Keys.Control | Keys.V));
        }

        [Fact]
        public void Grid_WithCheckboxAndLinkColumns_PutsTheValuesInTheirColumns()
        {
            var grid = new EllerenDataGridView(300, 100);
            grid.SetupDataGridView(this, 2, new[] { "Item", "Value" });
            grid.SetupOnOfColumn("On");
            grid.SetupLinkColumn("", "Show", Color.Blue);

            grid.AddData(new[] { "port", "3128" });

            // Index 0 holds the checkbox column, so the two data values land at indices 1 and 2.
            Assert.Equal("port", grid.Rows[0].Cells[1].Value);
            Assert.Equal("3128", grid.Rows[0].Cells[2].Value);
        }

        [Fact]
        public void Grid_SortsAValueColumnHoldingAnEmptyCell()
        {
            var grid = new SortGrid();
            grid.SetupDataGridView(this, 2, new[] { "Item", "Value" });
            grid.SetupOnOfColumn("On");

            // as .NET's Sort raises it for a row whose Value cell is empty (Mono raises no SortCompare)
            var e = new DataGridViewSortCompareEventArgs(grid.Columns[2], null, "3128", 0, 1);
            grid.Compare(e);
            Assert.True(e.SortResult < 0);
        }

        static Button Button(Control page, string literal)
        {
            // The page sets its captions from the same localized literal table, so looking up the
            // same key matches the button's text.
            string text = PropLocalize.propLiteral.getString(literal);
            // First throws when no button has that caption, which fails the test directly.
            return page.Controls.OfType<Button>().First(b => b.Text == text);
        }

        static XmlParamProxy Saved()
        {
            // A fresh instance is loaded from the file, so the asserts see what was written to
            // disk and not the shared ParamProxyInstance in memory.
            var saved = new XmlParamProxy();
            saved.Init(Work, false);
            AbXmlParam p = saved;
            int count = 0;
            InitData.Instance.XmlParmIOInstance.LoadXmlParam(ref p, ref count, true);
            return saved;
        }
    }
}

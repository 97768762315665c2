// Example caller of BelroRa (nothing in the suite calls it): a one-page wizard showing the proxy-settings
// page (WzdCtrlOptionProxy / WzdPanelPageOptProxy, its port box a tbxNumOnly) and, below it, an
// EllerenDataGridView with a checkbox and a link column listing the proxy settings as saved in the file.
// OK on the page saves the edit and the grid is read again from the file; Cancel drops the edit.
// Run (beside BelroRa.dll / NorreRa.dll, with ../Env and ../Localize as NorreRa's build output lays them out):
//   MONO_IOMAP=all xvfb-run -a mono BelroRaExample.exe
// The proxy settings are kept in <folder above the exe>\Env\Proxy.xml.
using System;
using System.Drawing;
using System.IO;
using System.Windows.Forms;
using BelroRa;
using BelroRa.DataGridView;
using NorreRa.Initialize;
using NorreRa.XmlParam;
using NorreRa.XmlParam.EllerenProxy;

namespace BelroRaExample
{
    /// <summary>The log of NorreRa goes through an AbAppInitialize.</summary>
    class ExampleInitialize : AbAppInitialize
    {
        public override void setModuleName() { i_ModuleName = "BelroRaExample"; }
    }

    /// <summary>The wizard's pages: the proxy page alone, leading back to itself.</summary>
    class ProxyWzdCtrlManager : AbWzdCtrlManager
    {
        protected override bool createWzdCtrl()
        {
            WzdCtrlOptionProxy page = new WzdCtrlOptionProxy((int)WzdCtrlOptionProxy.wzCreateMode.def);
            page.setPageNo(0, 0);
            return registerWzdCtrls(page);
        }
    }

    class ProxyMainFormCtrl : AbWzdMainFormCtrl, IfWzdMainFormInterrupt, IfEllerenDataGridViewEvents
    {
        private readonly string settingDir;
        private readonly EllerenDataGridView grid = new EllerenDataGridView(400, 140);
        private readonly Label status = new Label();

        public ProxyMainFormCtrl(string settingDir)
        {
            this.settingDir = settingDir;
            propForm = new Form { Text = "BelroRa example", ClientSize = new Size(420, 500) };
            propPanel = new Panel { Bounds = new Rectangle(0, 0, 420, 270) };
            propBackButton = new Button { Bounds = new Rectangle(150, 275, 80, 26) };
            propNextButton = new Button { Bounds = new Rectangle(240, 275, 80, 26) };
            propCancelButton = new Button { Bounds = new Rectangle(330, 275, 80, 26) };
            status.Bounds = new Rectangle(10, 460, 400, 30);

            grid.PointLocation = new Point(10, 310);
            grid.SetupDataGridView(this, 2, new[] { "Item", "Value" });
            grid.SetupOnOfColumn("Set");
            grid.SetupLinkColumn("", "Show", Color.Blue);

            propForm.Controls.AddRange(new Control[] { propPanel, propBackButton, propNextButton, propCancelButton, grid, status });
            propWzdCtrlManager = new ProxyWzdCtrlManager();
        }

        public void Run()
        {
            create();
            propWzdCtrlManager.preProcessing();
            FillGrid();
            Application.Run(propForm);
        }

        /// <summary>OK / Cancel on the proxy page: as the wizard's Next.</summary>
        public void doNextEvent()
        {
            propWzdCtrlManager.postProcessing();
            setNextPanelPage();
            propWzdCtrlManager.preProcessing();
            FillGrid();
        }

        public void doLinkClickEvent(int row)
        {
            status.Text = "row " + row + ": " + grid.Rows[row].Cells[1].Value + " = " + grid.Rows[row].Cells[2].Value;
        }

        /// <summary>The settings as they are in the file.</summary>
        private void FillGrid()
        {
            XmlParamProxy saved = new XmlParamProxy();
            saved.Init(settingDir, false);
            AbXmlParam p = saved;
            int count = 0;
            InitData.Instance.XmlParmIOInstance.LoadXmlParam(ref p, ref count, true);

            grid.Rows.Clear();
            grid.AddData(new[] { "use", saved.propUse.ToString() });
            grid.AddData(new[] { "address", saved.propAddress });
            grid.AddData(new[] { "port", saved.propPortNumber.ToString() });
            grid.AddData(new[] { "account", saved.propAccount.ToString() });
            grid.AddData(new[] { "user", saved.propUser });
            grid.SetOnOffValueAll(true);
            foreach (DataGridViewRow row in grid.Rows)
            {
                row.Cells["Link1"].Value = "Show";   // Mono draws no column text in link cells
            }
        }
    }

    static class Program
    {
        [STAThread]
        static void Main()
        {
            string settingDir = Directory.GetParent(AppDomain.CurrentDomain.BaseDirectory.TrimEnd('/', '\\')).FullName;
            Directory.CreateDirectory(Path.Combine(settingDir, "Env"));

            InitData.Instance.LogOutInstance = new ExampleInitialize();
            InitData.Instance.AcsHKLM = false;

            // the proxy settings: read from the file, or written with their defaults when there is none
            AbXmlParam proxy = InitData.Instance.ParamProxyInstance;
            InitData.Instance.ParamProxyInstance.Init(settingDir, false);
            int count = 0;
            if (InitData.Instance.XmlParmIOInstance.LoadXmlParam(ref proxy, ref count, true) == NorreRa.ComConst.AbComConst.RET_XMLPM_NOTFILE)
            {
                InitData.Instance.XmlParmIOInstance.SaveXmlParam(proxy, true);
            }

            ProxyMainFormCtrl main = new ProxyMainFormCtrl(settingDir);
            InstanceMainForm.WzdMainFormInterrupt = main;
            main.Run();
        }
    }
}

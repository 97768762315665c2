using NorreRa;
using NorreRa.ComConst;
using NorreRa.ComVar;
using NorreRa.Dlg;
using NorreRa.Code;
using NorreRa.FileCtrl;
using NorreRa.EllerenExcept;
using NorreRa.License.Confirm;
using NorreRa.Properties.Resource;

namespace TelriVik.Launcher
{
    /// <summary>
    /// Opening the agency license page in the browser.
    /// </summary>
    class AppAgBrowser : AbAppExecute
    {
        #region public method
        public override bool processStart()
        {
            System.Diagnostics.Process.Start(ActionInfoLauncher.AGENCY_URL);

            return true;
        }
        #endregion
    }
}

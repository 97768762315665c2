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
            // Mono cannot start an address itself: under Mono the page goes to the machine's opener
            // (xdg-open) as an ordinary process.
            if (System.Type.GetType("Mono.Runtime") != null)
            {
                System.Diagnostics.Process.Start(new System.Diagnostics.ProcessStartInfo("xdg-open", ActionInfoLauncher.AGENCY_URL) { UseShellExecute = false });
            }
            else
            {
                System.Diagnostics.Process.Start(ActionInfoLauncher.AGENCY_URL);
            }

            return true;
        }
        #endregion
    }
}

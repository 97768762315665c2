/*
 * Holds the update and application launch entries read from or written to the launcher settings
 * XML; both lists start empty, so the loaders can add to them directly.
 */
using System.Collections.Generic;
using System.Xml.Serialization;

namespace TelriVik.Launcher
{
    public class LauncherSettingXml
    {
        public List<UpdateLaunchCtrl> UpdateLaunchCtrls;
        public List<AppLaunchCtrl> AppLaunchCtrls;

        public LauncherSettingXml()
        {
            UpdateLaunchCtrls = new List<UpdateLaunchCtrl>();
            AppLaunchCtrls = new List<AppLaunchCtrl>();
        }
    }
}

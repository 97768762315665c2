using NorreRa.EllerenExcept;

namespace TelriVik.Launcher
{
    public class XmlIO_AppLaunchCtrl : AbLauncherSettingXmlIO
    {
        #region 定数

        private readonly string XML_TAG_APPLAUNCHCTRL = "AppLaunchCtrl";
        private readonly string XML_TAG_LAUNCHMODE = "LaunchMode";
        private readonly string XML_TAG_APPNAME = "AppName";
        private readonly string XML_TAG_ARGMENT = "Argment";
        private readonly string XML_TAG_ISWAIT = "IsWait";
        private readonly string XML_TAG_ISHIDE = "IsHide";
        private readonly string XML_TAG_LAUNCHORDER = "LaunchOrder";

        #endregion

        public XmlIO_AppLaunchCtrl()
        {
            i_className = "XmlIO_AppLaunchCtrl";
        }
    }
}

using System.Windows.Forms;

using NorreRa;
using NorreRa.ComConst;
using NorreRa.ComVar;
using NorreRa.Dlg;
using NorreRa.FileCtrl;
using NorreRa.EllerenExcept;

namespace TelriVik.Launcher {
	/// <summary>
	/// パーサクラスの抽象クラス
	/// </summary>
	public abstract class AbLauncherSettingXmlIO {
		protected string i_className = "";
		protected readonly string XML_ROOTNAME = "GaltenexLauncherSetting";

		protected AbLauncherSettingXmlIO() {
		}

		public abstract void LoadXml(string xmlpath, LauncherSettingXml xml);
		public abstract void SaveXml(string xmlpath, LauncherSettingXml xml);
	}

}

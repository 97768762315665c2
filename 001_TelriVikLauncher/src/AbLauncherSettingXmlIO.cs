/*
 * Base class for the launcher setting parsers. Subclasses load and save a LauncherSettingXml.
 * LoadRootForSave lets SaveXml rewrite one section, selected by tag, under the shared root element
 * while leaving sections written by other parsers in place.
 */
using System.Windows.Forms;
using System.Xml;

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
		/// <summary>
		/// Used as the root element's name only when the file is missing or empty.
		/// </summary>
		protected readonly string XML_ROOTNAME = "GaltenexLauncherSetting";

		protected AbLauncherSettingXmlIO() {
		}

		public abstract void LoadXml(string xmlpath, LauncherSettingXml xml);
		public abstract void SaveXml(string xmlpath, LauncherSettingXml xml);

		/// <summary>
		/// 保存用にXMLを読み込む(無い場合はルート要素を作る)。tagの要素は取り除いたルート要素を返す
		/// </summary>
		protected XmlElement LoadRootForSave(XmlDocument doc, string xmlpath, string tag) {
			// A missing file leaves doc empty, and the next check then builds the declaration and
			// the root.
			if (System.IO.File.Exists(xmlpath)) {
				doc.Load(xmlpath);
			}
			if (doc.DocumentElement == null) {
				doc.AppendChild(doc.CreateXmlDeclaration("1.0", "utf-8", null));
				doc.AppendChild(doc.CreateElement(XML_ROOTNAME));
			}
			XmlElement root = doc.DocumentElement;
			// The tag is evaluated relative to the root, so only matching children of the root are
			// removed; the caller then appends fresh ones.
			foreach (XmlNode old in root.SelectNodes(tag)) {
				root.RemoveChild(old);
			}
			return root;
		}
	}

}

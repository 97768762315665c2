/*
 * Reads and writes the AppLaunchCtrl entries of the launcher settings XML. LoadXml parses the
 * whole file into a DOM, validates each entry and appends the valid ones to
 * LauncherSettingXml.AppLaunchCtrls. SaveXml writes every entry of that list under the root
 * returned by the base class's LoadRootForSave. Failures other than EllerenException are wrapped
 * with their message into one, so callers only see EllerenException.
 */
using System;
using System.Xml;
using NorreRa.EllerenExcept;

namespace TelriVik.Launcher
{
    public class XmlIO_AppLaunchCtrl : AbLauncherSettingXmlIO
    {
        #region 定数

        /// <summary>
        /// Names must match the element names in the file exactly, since the lookups below are
        /// case-sensitive.
        /// </summary>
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

        /// <summary>
        /// XML設定のロード処理
        /// </summary>
        /// <param name="xmlpath">XMLファイルパス</param>
        /// <param name="xml">起動XML設定クラス</param>
        public override void LoadXml(string xmlpath, LauncherSettingXml xml)
        {
            // 例外生成
            EllerenException inex = new EllerenException(i_className + "(LoadXml)");

            try
            {
                // ファイル有無、初期化チェック
                if (!System.IO.File.Exists(xmlpath))
                {
                    inex.SetParameter(EllerenException.OUT_MODE_ERROUT, "[" + xmlpath + "] is not exist.");
                    throw inex;
                }
                // Checked after the file test, so a missing file is reported even when xml is
                // null.
                if (xml == null)
                {
                    inex.SetParameter(EllerenException.OUT_MODE_ERROUT, "Argument is null.");
                    throw inex;
                }

                XmlDocument doc = new XmlDocument();
                doc.Load(xmlpath);

                // GetElementsByTagName finds matching elements at any depth, not only directly
                // under the root.
                foreach (XmlNode node in doc.GetElementsByTagName(XML_TAG_APPLAUNCHCTRL))
                {
                    // アプリ起動設定
                    string launchMode = TagText(node, XML_TAG_LAUNCHMODE);
                    string appName = TagText(node, XML_TAG_APPNAME);
                    bool isWait = false;
                    bool isHide = false;
                    int launchOrder = 0;

                    // A missing element comes back as "" and keeps the default false. Only a
                    // present value that Boolean.TryParse rejects, such as "yes", skips the whole
                    // entry.
                    string strWait = TagText(node, XML_TAG_ISWAIT);
                    string strHide = TagText(node, XML_TAG_ISHIDE);

                    // 値が不正な要素は読み込まない(無い場合は既定値)
                    if ((strWait != "" && !Boolean.TryParse(strWait, out isWait))
                        || (strHide != "" && !Boolean.TryParse(strHide, out isHide)))
                    {
                        continue;
                    }
                    // A missing or non-numeric order becomes 0, which drops the entry at the check
                    // below; any other int, including a negative one, is kept.
                    if (!int.TryParse(TagText(node, XML_TAG_LAUNCHORDER), out launchOrder))
                    {
                        launchOrder = 0;
                    }

                    // 要素は正常に取得できているかチェック
                    if ((launchMode != "") && (appName != "") && (launchOrder != 0))
                    {
                        AppLaunchCtrl appLaunchCtrl = new AppLaunchCtrl();
                        appLaunchCtrl.LaunchMode = launchMode;
                        appLaunchCtrl.AppName = appName;
                        appLaunchCtrl.Argment = TagText(node, XML_TAG_ARGMENT);
                        appLaunchCtrl.IsWait = isWait;
                        appLaunchCtrl.IsHide = isHide;
                        appLaunchCtrl.LaunchOrder = launchOrder;

                        // Entries are appended to whatever the list already holds, so loading
                        // twice into the same object duplicates them.
                        xml.AppLaunchCtrls.Add(appLaunchCtrl);
                    }
                }
            }
            catch (EllerenException e)
            {
                throw e;
            }
            catch (Exception ex)
            {
                inex.SetParameter(ex.Message);
                // Any other failure, such as malformed XML, is rethrown as the prepared
                // EllerenException carrying the original message.
                throw inex;
            }
        }

        /// <summary>
        /// XML設定の保存処理
        /// (ファイル内の他の設定要素は残し、AppLaunchCtrl要素だけを書き換える)
        /// </summary>
        /// <param name="xmlpath">XMLファイルパス</param>
        /// <param name="xml">起動XML設定クラス</param>
        public override void SaveXml(string xmlpath, LauncherSettingXml xml)
        {
            // 例外生成
            EllerenException inex = new EllerenException(i_className + "(SaveXml)");

            try
            {
                // Only the argument is checked here; unlike LoadXml, there is no file existence
                // test.
                if (xml == null)
                {
                    inex.SetParameter(EllerenException.OUT_MODE_ERROUT, "Argument is null.");
                    throw inex;
                }

                XmlDocument doc = new XmlDocument();
                XmlElement root = LoadRootForSave(doc, xmlpath, XML_TAG_APPLAUNCHCTRL);

                foreach (AppLaunchCtrl ctrl in xml.AppLaunchCtrls)
                {
                    // Each entry is written with all six children. Flags and order use ToString,
                    // which gives True/False text that Boolean.TryParse in LoadXml reads back.
                    XmlElement elm = doc.CreateElement(XML_TAG_APPLAUNCHCTRL);
                    elm.AppendChild(doc.CreateElement(XML_TAG_LAUNCHMODE)).InnerText = ctrl.LaunchMode;
                    elm.AppendChild(doc.CreateElement(XML_TAG_APPNAME)).InnerText = ctrl.AppName;
                    elm.AppendChild(doc.CreateElement(XML_TAG_ARGMENT)).InnerText = ctrl.Argment;
                    elm.AppendChild(doc.CreateElement(XML_TAG_ISWAIT)).InnerText = ctrl.IsWait.ToString();
                    elm.AppendChild(doc.CreateElement(XML_TAG_ISHIDE)).InnerText = ctrl.IsHide.ToString();
                    elm.AppendChild(doc.CreateElement(XML_TAG_LAUNCHORDER)).InnerText = ctrl.LaunchOrder.ToString();
                    root.AppendChild(elm);
                }

                // Replaces the file at xmlpath with the whole document.
                doc.Save(xmlpath);
            }
            catch (EllerenException e)
            {
                throw e;
            }
            catch (Exception ex)
            {
                inex.SetParameter(ex.Message);
                throw inex;
            }
        }

        /// <summary>
        /// 子要素のテキストを取得する(無い場合は空文字)
        /// </summary>
        private static string TagText(XmlNode node, string tag)
        {
            // SelectSingleNode treats tag as a relative XPath, so it finds only a direct child
            // element with that name, and the first one wins if there are duplicates.
            XmlNode child = node.SelectSingleNode(tag);
            // "" stands for a missing element; an element with no text also gives "" and is
            // treated the same way.
            return (child == null) ? "" : child.InnerText;
        }
    }
}

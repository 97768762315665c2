/*
 * Reads and writes the UpdateLaunchCtrl entries of the launcher settings XML. LoadXml streams the
 * file with XmlReader and opens a subtree reader on each UpdateLaunchCtrl element to collect its
 * child values. It appends an UpdateLaunchCtrl only when ProductName, UpdateDir and a non-zero
 * LaunchOrder are present. SaveXml turns each list entry into one element with seven children
 * under the root from LoadRootForSave. Failures other than EllerenException are wrapped into one
 * carrying the original message.
 */
using System;
using NorreRa.EllerenExcept;
using System.Xml;

namespace TelriVik.Launcher
{
    public class XmlIO_UpdateLaunchCtrl : AbLauncherSettingXmlIO
    {
        #region 定数

        private readonly string XML_TAG_UPDATELAUNCHCTRL = "UpdateLaunchCtrl";
        private readonly string XML_TAG_PRODUCTNAME = "ProductName";
        private readonly string XML_TAG_ISWAIT = "IsWait";
        private readonly string XML_TAG_LAUNCHORDER = "LaunchOrder";
        private readonly string XML_TAG_UPDATEDIR = "UpdateDir";
        /// <summary>
        /// The element is named IsSearchSubDir, while the property it fills is IsSearchDir.
        /// </summary>
        private readonly string XML_TAG_ISSEARCHSUBDIR = "IsSearchSubDir";
        private readonly string XML_TAG_UPDATERNAME = "UpdaterName";
        private readonly string XML_TAG_ISOWNER = "IsOwner";

        #endregion

        public XmlIO_UpdateLaunchCtrl()
        {
            i_className = "XmlIO_UpdateLaunchCtrl";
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
                if (xml == null)
                {
                    inex.SetParameter(EllerenException.OUT_MODE_ERROUT, "Argument is null.");
                    throw inex;
                }

                // The file is read as a stream rather than held as a DOM, and the reader is
                // disposed when the using block ends.
                using (XmlReader reader = XmlReader.Create(xmlpath))
                {

                    while (reader.Read())
                    {
                        // Matches the element at any depth, provided its name equals the tag
                        // exactly.
                        if ((reader.NodeType == XmlNodeType.Element) && (reader.Name == XML_TAG_UPDATELAUNCHCTRL))
                        {
                            // The subtree reader covers only this element and its descendants, so
                            // the inner loop ends at this element's end tag.
                            XmlReader sReader = reader.ReadSubtree();

                            // 更新ツール起動設定
                            string productName = "";
                            bool isWait = false;
                            int launchOrder = 0;
                            string updateDir = "";
                            bool isSearchSubDir = false;
                            string updaterName = "";
                            bool isOwner = false;


                            while (sReader.Read())
                            {
                                // "ProductName"を含む要素のテキストの取得
                                if (sReader.Name == XML_TAG_PRODUCTNAME)
                                {
                                    // ReadString returns the text content of the current element.
                                    productName = reader.ReadString();
                                }
                                //"IsWait"を含む要素のテキストの取得
                                if (sReader.Name == XML_TAG_ISWAIT
                                    && (!Boolean.TryParse(reader.ReadString(), out isWait)))
                                {
                                    // A flag that Boolean.TryParse rejects clears any ProductName
                                    // read so far, which drops the entry at the check below;
                                    // IsSearchSubDir and IsOwner are handled the same way.
                                    productName = "";
                                }
                                //"IsSearchSubDir"を含む要素のテキストの取得
                                if (sReader.Name == XML_TAG_ISSEARCHSUBDIR
                                    && (!Boolean.TryParse(reader.ReadString(), out isSearchSubDir)))
                                {
                                    productName = "";
                                }
                                //"IsOwner"を含む要素のテキストの取得
                                if (sReader.Name == XML_TAG_ISOWNER
                                    && (!Boolean.TryParse(reader.ReadString(), out isOwner)))
                                {
                                    productName = "";
                                }
                                // "LaunchOrder"を含む要素のテキストの取得
                                if (sReader.Name == XML_TAG_LAUNCHORDER
                                    && (!int.TryParse(reader.ReadString(), out launchOrder)))
                                {
                                    // A non-numeric order becomes 0, and the entry is then dropped
                                    // below.
                                    launchOrder = 0;
                                }
                                // "UpdateDir"を含む要素のテキストの取得
                                if (sReader.Name == XML_TAG_UPDATEDIR)
                                {
                                    updateDir = reader.ReadString();
                                }
                                // "UpdaterName"を含む要素のテキストの取得
                                if (sReader.Name == XML_TAG_UPDATERNAME)
                                {
                                    // UpdaterName is optional and may stay "".
                                    updaterName = reader.ReadString();
                                }
                            }

                            // 要素は正常に取得できているかチェック
                            // チェックに成功したらデータを入れる
                            if ((productName != "") && (launchOrder != 0) && (updateDir != ""))
                            {
                                // Missing flags keep false and a missing UpdaterName stays "", so
                                // only ProductName, LaunchOrder and UpdateDir decide whether the
                                // entry is kept.
                                UpdateLaunchCtrl updateLaunchCtrl = new UpdateLaunchCtrl();
                                updateLaunchCtrl.ProductName = productName;
                                updateLaunchCtrl.IsWait = isWait;
                                updateLaunchCtrl.LaunchOrder = launchOrder;
                                updateLaunchCtrl.UpdateDir = updateDir;
                                updateLaunchCtrl.IsSearchDir = isSearchSubDir;
                                updateLaunchCtrl.UpdaterName = updaterName;
                                updateLaunchCtrl.IsOwner = isOwner;

                                // Appended to the existing list, so loading twice into the same
                                // object duplicates entries.
                                xml.UpdateLaunchCtrls.Add(updateLaunchCtrl);
                            }
                        }
                    }
                }
            }
            catch (EllerenException e)
            {
                throw e;
            }
            catch (System.Exception ex)
            {
                inex.SetParameter(ex.Message);
                // Malformed XML and read errors arrive here and are rethrown as the prepared
                // EllerenException with the original message.
                throw inex;
            }
        }

        /// <summary>
        /// XML設定の保存処理
        /// (ファイル内の他の設定要素は残し、UpdateLaunchCtrl要素だけを書き換える)
        /// </summary>
        /// <param name="xmlpath">XMLファイルパス</param>
        /// <param name="xml">起動XML設定クラス</param>
        public override void SaveXml(string xmlpath, LauncherSettingXml xml)
        {
            // 例外生成
            EllerenException inex = new EllerenException(i_className + "(SaveXml)");

            try
            {
                // Only the argument is checked here, whereas LoadXml first requires the file to
                // exist.
                if (xml == null)
                {
                    inex.SetParameter(EllerenException.OUT_MODE_ERROUT, "Argument is null.");
                    throw inex;
                }

                XmlDocument doc = new XmlDocument();
                XmlElement root = LoadRootForSave(doc, xmlpath, XML_TAG_UPDATELAUNCHCTRL);

                foreach (UpdateLaunchCtrl ctrl in xml.UpdateLaunchCtrls)
                {
                    XmlElement elm = doc.CreateElement(XML_TAG_UPDATELAUNCHCTRL);
                    elm.AppendChild(doc.CreateElement(XML_TAG_PRODUCTNAME)).InnerText = ctrl.ProductName;
                    elm.AppendChild(doc.CreateElement(XML_TAG_ISWAIT)).InnerText = ctrl.IsWait.ToString();
                    elm.AppendChild(doc.CreateElement(XML_TAG_LAUNCHORDER)).InnerText = ctrl.LaunchOrder.ToString();
                    elm.AppendChild(doc.CreateElement(XML_TAG_UPDATEDIR)).InnerText = ctrl.UpdateDir;
                    // Saved under the IsSearchSubDir tag, which is the name LoadXml reads back
                    // into IsSearchDir.
                    elm.AppendChild(doc.CreateElement(XML_TAG_ISSEARCHSUBDIR)).InnerText = ctrl.IsSearchDir.ToString();
                    elm.AppendChild(doc.CreateElement(XML_TAG_UPDATERNAME)).InnerText = ctrl.UpdaterName;
                    // Flags are written as True or False, which Boolean.TryParse accepts when
                    // reading.
                    elm.AppendChild(doc.CreateElement(XML_TAG_ISOWNER)).InnerText = ctrl.IsOwner.ToString();
                    root.AppendChild(elm);
                }

                // Writes the whole document back to xmlpath.
                doc.Save(xmlpath);
            }
            catch (EllerenException e)
            {
                throw e;
            }
            catch (System.Exception ex)
            {
                inex.SetParameter(ex.Message);
                throw inex;
            }
        }
    }
}

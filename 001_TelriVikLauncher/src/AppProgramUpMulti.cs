/*
 * Finds pending update archives for the launcher and applies them. Settings come from an XML file
 * as entries sorted by launch order. IsUpdate and IsLauncherUpdate look in each entry's update
 * folder for files with the update extension. AppUpdate extracts each archive to a temp folder,
 * deletes it and runs the entry's updater executables found inside. processStart joins these
 * behind an optional license check, while other launcher classes call LoadSettingXml, a check
 * method and AppUpdate in that order, passing the same list along.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using NorreRa.Initialize;
using NorreRa.EllerenExcept;
using NorreRa.SystemCtrl;
using NorreRa.ComConst;
using NorreRa.ArgsAccess.Builder;
using NorreRa.Data.ObjectShare;
using NorreRa.Properties.Excute;
using NorreRa.Properties.Object;
using NorreRa.Properties.Argument;
using NorreRa.Properties.Archive;
using NorreRa.Properties.Resource;
using NorreRa.Archive;

namespace TelriVik.Launcher
{
    public class AppProgramUpMulti : AbAppExecute
    {

        /*-------------------------------------------
	    * fields
	    -------------------------------------------*/
        private bool CheckLicense;

        /// <summary>
        /// The default constructor turns the license check on, so processStart verifies the license
        /// before looking for updates.
        /// </summary>
        public AppProgramUpMulti() 
        {
            i_className = "AppProgramUpMulti";
            CheckLicense = true;
        }

        /// <summary>
        /// Passing false skips IsLicense and the license app entirely; only settings loading and
        /// updating run.
        /// </summary>
        public AppProgramUpMulti(bool checklicense)
        {
            i_className = "AppProgramUpMulti";
            CheckLicense = checklicense;
        }

        /// <summary>
        ///　処理実行
        /// </summary>
        #region public bool processStart()
        public override bool processStart()
        {
            // The exception object also serves as the logger: it carries the method name into the
            // Start and End log lines, and is thrown itself once SetParameter has recorded the
            // error text.
            EllerenException nute =
                new EllerenException(i_className + "(processStart)");

            bool re = false;

            try 
            {
                nute.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                //Setting情報を読み込む
                //リソース情報を取得
                #region Resource

                if (CheckLicense && !IsLicense())
                {
                    // This block runs only when the check is on and IsLicense returned false. The
                    // license app runs first, then the CopyCat, print and cut resources are
                    // reloaded, and each failure throws its own numbered message (1) to (3).
                    PropResourceIO resFile = new PropResourceIO();

                    AbAppExecute ae = new AppLicenseExe();
                    if (!ae.processStart())
                    {
                        nute.SetParameter(EllerenException.OUT_MODE_ERROUT,
                            "Error : License.");
                        throw nute;
                    }
                    
                    if (!resFile.SetupPropCopyCat())
                    {
                        nute.SetParameter(EllerenException.OUT_MODE_ERROUT, 
                            "Initialzie Error :Cannot read the resource infomation.(1)");
                        throw nute;
                    }

                    if (!resFile.SetupPropRipPrn(InitData.Instance.RegRLP))
                    {
                        nute.SetParameter(EllerenException.OUT_MODE_ERROUT,
                            "Initialzie Error :Cannot read the resource infomation.(2)");
                        throw nute;
                    }

                    if (!resFile.SetupPropRipCut(InitData.Instance.RegRLP))
                    {
                        nute.SetParameter(EllerenException.OUT_MODE_ERROUT,
                            "Initialzie Error :Cannot read the resource infomation.(3)");
                        throw nute;
                    }
                }

                #endregion

                // LoadSettingXml throws rather than returning null when no settings file is found,
                // so that case ends in the catch below and processStart returns false.
                List<UpdateLaunchCtrl> list = LoadSettingXml();

                // If no update folder holds an archive, the method returns true at once; the
                // finally block still writes the End log line.
                if (!IsUpdate(list))
                    return true;

                AppUpdate(list);
 
                re = true;
            }
            catch (EllerenException nue)
            {
                // Errors raised in this method are output in the mode set by SetParameter and are
                // not rethrown, so callers only see false.
                nue.NtOutwithMode();
            }
            catch (Exception e)
            {
                // Any other exception has its message shown in an error dialog, and the method
                // also returns false.
                nute.SetParameter(e.Message);
                nute.NtErrOutWithDialog();
            }
            finally
            {
                nute.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }
            return re;
        }
        #endregion

        #region -- bool IsLicense() --
        /// <summary>
        /// Loads the print and cut resources; if either fails, a localized ECOM:001 message with
        /// "01" is thrown, shown in a dialog, and false is returned. True needs both the CopyCat
        /// resources to load and the license to confirm.
        /// </summary>
        private bool IsLicense()
        {
            EllerenException nute =
                new EllerenException(i_className + "(IsLicense)");

            bool re = false;

            try
            {

                PropResourceIO resFile = new PropResourceIO();

                NorreRa.License.Confirm.ConfirmLicense e_ConfirmLicense = new NorreRa.License.Confirm.ConfirmLicense();

                if (!resFile.SetupPropRipPrn(InitData.Instance.RegRLP) ||
                    !resFile.SetupPropRipCut(InitData.Instance.RegRLP))
                {
                    nute.SetParameter(EllerenException.OUT_MODE_ERROUT,
                        "Initialzie Error :Cannot read the resource infomation.(1)");
                    throw new Exception(
                        string.Format(NorreRa.Localize.PropLocalize.propMessage.getString("ECOM:001"), "01"));
                }

                // Because && short-circuits, the license is only confirmed after the CopyCat
                // resources have loaded, and either one failing leaves the result false.
                if (resFile.SetupPropCopyCat() && e_ConfirmLicense.IsLicense())
                {
                    re = true;
                }

            }
            catch (EllerenException nue)
            {
                nue.NtOutwithMode();
            }
            catch (Exception e)
            {
                nute.SetParameter(e.Message);
                nute.NtErrOutWithDialog();
            }


            return re;
        }
        #endregion

        /// <summary>
        /// Launcher Setting XMLファイルsの読み込み
        /// </summary>
        public List<UpdateLaunchCtrl> LoadSettingXml()
        {
            EllerenException nute =
                new EllerenException(i_className + "(LoadSettingXml)");

            List<UpdateLaunchCtrl> list = null;

            try
            {
                nute.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // The configured path is tried first as given, which is relative to the current
                // directory when not absolute. Only if no file is found there is it joined to the
                // running assembly's folder, e.g. "a.xml" becomes that folder + "\a.xml".
                string settingpath = InitData.Instance.AppSettingPath;
                if (!File.Exists(settingpath))
                {
                    string exepath = System.Reflection.Assembly.GetExecutingAssembly().Location;

                    settingpath = Path.GetDirectoryName(exepath) + "\\" + settingpath;

                    if (!File.Exists(settingpath))
                    {
                        // Unlike processStart, this method throws on failure, so every caller has
                        // to be ready for an EllerenException.
                        nute.SetParameter(EllerenException.OUT_MODE_ERROUT, "Setting File is not exist.");
                        throw nute;
                    }
                }

                LauncherSettingXml xml = new LauncherSettingXml();
                
                XmlIO_UpdateLaunchCtrl xmlio = new XmlIO_UpdateLaunchCtrl();
                xmlio.LoadXml(settingpath, xml);

                // Sorts by ascending LaunchOrder, so entries with orders 3, 1, 2 become 1, 2, 3.
                // This decides the order in which AppUpdate applies them and which entries come
                // before an owner entry that stops its loop.
                xml.UpdateLaunchCtrls.Sort((x, y) => x.LaunchOrder - y.LaunchOrder);

                // The returned list is a new list holding the same entry objects.
                list = new List<UpdateLaunchCtrl>(xml.UpdateLaunchCtrls);

            }
            catch (EllerenException nue)
            {
                throw nue;
            }
            catch (Exception e)
            {
                // Other exceptions are wrapped in this method's exception with their message and
                // thrown to the caller.
                nute.SetParameter(e.Message);
                throw nute;
            }
            finally 
            {
                nute.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return list;
        }

        /// <summary>
        ///　update対象のPathが存在するか確認
        /// </summary>
        #region -- bool IsUpdate() --
        public bool IsUpdate(List<UpdateLaunchCtrl> list)
        {
            // A null list, like an empty one, means there is nothing to update.
            if (list == null)
                return false;

            string Path;

            foreach (UpdateLaunchCtrl ctrl in list)
            {
                // An UpdateDir that exists as given is used unchanged. Otherwise it is treated as
                // a name under the program download folder of the client path, e.g. "X" becomes
                // client path + download folder + "\X".
                Path = ctrl.UpdateDir;
                if(!Directory.Exists(Path)){
                    Path = ActionInfoLauncher.Instance.ZenravikClientPath + AbComConst.DOWNLOAD_FOLDER_PROGRAM + "\\" + Path;
                }

                if (Directory.Exists(Path))
                {
                    // This search always covers every subdirectory. It stops at the first entry
                    // whose folder holds at least one update file, so the result only says whether
                    // some archive is pending.
                    string[] str = Directory.GetFiles(Path, "*" + AbComConst.UPDATE_FILE_NAME_EXTENSION, SearchOption.AllDirectories);

                    if (str.Length > 0)
                        return true;
                }
            }

            return false;
        }
        #endregion 


        /// <summary>
        ///　Updateパスにランチャーが存在してするかを確認
        /// </summary>
        #region -- bool IsLauncherUpdate() --
        public bool IsLauncherUpdate(List<UpdateLaunchCtrl> list)
        {
            if (list == null)
                return false;

            // Only entries flagged IsOwner are checked. An empty filter returns false before any
            // disk access.
            IEnumerable<UpdateLaunchCtrl> ownerlist = list.Where(x => x.IsOwner);
                
            if (ownerlist.Count() == 0)
                return false;

            string Path;

            foreach (UpdateLaunchCtrl ctrl in ownerlist)
            {
                Path = ctrl.UpdateDir;
                if(!Directory.Exists(Path)){
                    Path = ActionInfoLauncher.Instance.ZenravikClientPath + AbComConst.DOWNLOAD_FOLDER_PROGRAM + "\\" + Path;
                }

                if (Directory.Exists(Path))
                {
                    // Uses the same folder resolution and recursive search as IsUpdate, but only
                    // over the owner entries.
                    string[] str = Directory.GetFiles(Path, "*" + AbComConst.UPDATE_FILE_NAME_EXTENSION, SearchOption.AllDirectories);

                    if (str.Length > 0)
                        return true;
                }

            }

            return false;
        }
        #endregion 

        /// <summary>
        ///　アプリケーションのアップデートを行う
        /// </summary>
        public void AppUpdate(List<UpdateLaunchCtrl> list)
        {
            EllerenException nute =
                new EllerenException(i_className + "(AppUpdate)");

            try 
            {
                nute.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // A null list returns from inside the try, so the finally block still logs End.
                if (list == null)
                    return;
 
                string Path;
                SearchOption searchopt;

                foreach (UpdateLaunchCtrl ctrl in list)
                {
                    Path = ctrl.UpdateDir;
                    if (!Directory.Exists(Path))
                    {
                        Path = ActionInfoLauncher.Instance.ZenravikClientPath + AbComConst.DOWNLOAD_FOLDER_PROGRAM + "\\" + Path;
                    }

                    if (Directory.Exists(Path))
                    {
                        // IsSearchDir chooses between applying archives from all subfolders and
                        // only those directly in the update folder.
                        searchopt = ctrl.IsSearchDir?SearchOption.AllDirectories:SearchOption.TopDirectoryOnly ;
                        string[] str = Directory.GetFiles(Path, "*" + AbComConst.UPDATE_FILE_NAME_EXTENSION, searchopt);
                        if (str.Length > 0)
                        {
                            // Archives are extracted and their updaters run in the order of their
                            // sorted path names.
                            Array.Sort(str); //ファイルサイズは無視

                            foreach (string s in str)
                            {
                                //展開フォルダを作成する
                                string UnzipPath = System.IO.Path.GetTempPath() + AbComConst.UNZIP_TEMP_FOLDER + "\\" + ctrl.UpdateDir.ToUpperInvariant();

                                // The extraction folder is named after the upper-cased configured
                                // UpdateDir, not the resolved path. It is deleted before each
                                // archive, so files left from an earlier archive of the same entry
                                // are not run again.
                                if (Directory.Exists(UnzipPath))
                                    Directory.Delete(UnzipPath, true);

                                // A failed extraction throws and stops all remaining archives and
                                // entries; that archive stays on disk.
                                if (!RLArchive.UnCompress_rlarp(s, UnzipPath))
                                {
                                    nute.SetParameter(EllerenException.OUT_MODE_ERROUT,
                                        string.Format("Can not uncompress.[{0}{1}]", s, UnzipPath));
                                    throw nute;
                                }

                                // Once an archive is deleted after extraction, IsUpdate no longer
                                // finds it, so a later run does not apply it a second time.
                                File.Delete(s);

                                // UpdaterName is used as a file pattern. Every match anywhere in
                                // the extracted tree is started with its own folder as the working
                                // directory, and IsWait decides whether each run is awaited.
                                string[] exes = Directory.GetFiles(UnzipPath, ctrl.UpdaterName, SearchOption.AllDirectories);

                                foreach(string fullpath in exes)
                                {
                                    string dirpath = System.IO.Path.GetDirectoryName(fullpath);
                                    AppExecute(fullpath, "", dirpath, ctrl.IsWait, false);
                                }

                            }

                            //update対象のフォルダが存在したら次に行かない
                            if (ctrl.IsOwner)
                                break ;
                        }
                    }
                }

                

            }
            catch (EllerenException nue)
            {
                // Errors go up to the caller; this method does not report them itself.
                throw nue;
            }
            catch (Exception e)
            {
                nute.SetParameter(e.Message);
                throw nute;
            }
            finally 
            {
                nute.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

        }

    }
}

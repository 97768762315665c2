/*
 * Runs the client setup. processStart makes sure the license confirms, running the license app if
 * needed. It then does the online setup when a network is available, or offers to start the client
 * offline. Setup_Online applies pending updates, runs the program downloader twice, applies
 * archives it fetched, installs profiles and asks whether to launch the client through AppRL7Exe
 * with its license check off. If the launcher's owner entries have a pending update at either
 * check point, that update is applied and the remaining steps are skipped.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using NorreRa.Initialize;
using NorreRa.License.Confirm;
using NorreRa.MessageBx;
using NorreRa.EllerenExcept;
using NorreRa.SystemCtrl;
using NorreRa.ComConst;
using NorreRa.Data.ObjectShare;
using NorreRa.Properties.Argument;
using NorreRa.Localize;
using NorreRa.Network.WinNetworkCtrl;

namespace TelriVik.Launcher
{
    public class AppSetupExe :AppRL7Exe
    {
        /// <summary>
        /// Passed as the mode only on the first downloader run.
        /// </summary>
        const string ARG_MODE_LATEST = "latestdl";

        /// <summary>
        /// The downloader is looked for in the Bin folder under the client path, and the settings
        /// file name below is passed to it on both runs.
        /// </summary>
        string ProgramDownload_ExeName = "AppWebcProgram.exe";
       
        string ProgramDownload_SettingFileName = "ProgramDownloadSetting.xml";


        #region コンストラクタ
        public AppSetupExe() 
        {
            this.i_className = "AppSetupExe";
        }

        #endregion

        #region -- processStart --
        /// <summary>
        /// Setupの処理実行
        /// </summary>
        /// <returns></returns>
        public override bool processStart()
        {
            EllerenException nute =
                new EllerenException(i_className + "(processStart)");

            bool re = false;

            try
            {
                nute.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                //ライセンスチェック
                NorreRa.License.Confirm.ConfirmLicense e_ConfirmLicense = new NorreRa.License.Confirm.ConfirmLicense();

                // If the license does not confirm, the license app runs without its result being
                // checked. The resources are then reloaded, and the license is confirmed again
                // below; only that second check decides what follows.
                if (!e_ConfirmLicense.IsLicense())
                {
                    NorreRa.Properties.Resource.PropResourceIO resFile = new NorreRa.Properties.Resource.PropResourceIO();

                    AbAppExecute ap = new AppLicenseExe();
                    ap.processStart() ;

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
                // An available network leads to the full online setup; otherwise the client is
                // offered directly, with no download.
                if (e_ConfirmLicense.IsLicense())
                {
                    //ネットワークチェック
                    if (WinNetworkCtrl.IsNetworkAvailable())
                    {
                        //Online
                        Setup_Online();

                    }
                    else
                    {
                        //Offline
                        Launch_ClientApplication();
                    }
                }
                else
                {
                    //ライセンスエラーの場合はNoAuthに終了する。
                    string msg = PropLocalize.propLiteral.getString("PRG_PageEndNoAuth1")
                    + Environment.NewLine + PropLocalize.propMessage.getString("QFW:001");

                    string caption = PropLocalize.propLiteral.getString("CaptionQuestion");

                    DialogResult rs = MessageBox.Show(
                                msg,
                                caption,
                                MessageBoxButtons.YesNo,
                                MessageBoxIcon.Warning);

                    // Choosing No reruns processStart from the license check. Each retry is a
                    // nested call that finishes before this one goes on, while Yes ends the setup.
                    if (rs == DialogResult.No)
                    {
                        processStart();
                    }

                }

                // re becomes true whatever the license prompt answer was; only an exception leaves
                // it false.
                re = true;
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
            finally
            {
                nute.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return re;
        }
        #endregion 

        #region -- Setup_Online --

        /// <summary>
        /// Setup処理を行う
        /// 
        /// ProgramDownload
        /// ※最新の製品のみがインストールされる。 ハードコーディングで過去バージョンの対応は無い。
        /// 　最新バージョンのインストール～HKLMのアップデート
        /// Update
        ///　最新の製品が未入手の場合
        /// 　最新バージョンの入手～HKLM（上書き）まで行う
        /// 入手できないもしくは最新バージョンの場合は
        /// 　オフラインで使用できるものをインストールとして扱う
        /// </summary>
        private void Setup_Online()
        {
            EllerenException nute =
                new EllerenException(i_className + "(Setup_Online)");

            try
            {
                nute.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
                // Errors from LoadSettingXml or AppUpdate are caught and reported below, and the
                // rest of the online setup does not run.
                AppProgramUpMulti aur = new AppProgramUpMulti();
                List<UpdateLaunchCtrl> list = aur.LoadSettingXml();

                //obtain update list.
                #region 独自アップデート
                if (aur.IsLauncherUpdate(list))
                {
                    // AppUpdate walks the whole list in launch order up to the owner entry;
                    // neither the downloader nor the client is started on this path.
                    aur.AppUpdate(list);
                    //ここを抜けた先でlauncherの起動
                }
                else
                {
                    if (aur.IsUpdate(list))
                    {
                        // Pending archives are applied before the downloader runs.
                        aur.AppUpdate(list);
                    }

                    //package-obtain

                    string Path = "";
                    string args = "";


                    Path = ActionInfoLauncher.Instance.ZenravikClientPath + "\\Bin\\" + ProgramDownload_ExeName;

                    // Builds the registry arguments taken from the command line, the latest mode,
                    // the not-HKLM flag when HKLM access is off, and the settings file. The call
                    // waits for the downloader to exit.
                    args =
                    string.Format(ActionInfoLauncher.ARG_REG_RIP, InitData.Instance.ArgRegRLP)
                    + string.Format(ActionInfoLauncher.ARG_REG_WEB, InitData.Instance.ArgRegWeb)
                    + string.Format(ActionInfoLauncher.ARG_ELLEREN_MODE, ARG_MODE_LATEST);

                    if (!InitData.Instance.AcsHKLM)
                    {
                        args = args + ActionInfoLauncher.ARG_NOTACSHKLM;
                    }

                    args = args + string.Format(ActionInfoLauncher.ARG_APPSETTINGPATH, ProgramDownload_SettingFileName);

                    AppExecute(Path, args, null, true,false);

                    //launch update

                    if (aur.IsUpdate(list))
                    {
                        // Applies whatever archives the first download left in the update folders.
                        aur.AppUpdate(list);
                    }

                    // The second downloader run gets the same arguments as the first, minus the
                    // mode.
                    args =
                     string.Format(ActionInfoLauncher.ARG_REG_RIP, InitData.Instance.ArgRegRLP)
                    + string.Format(ActionInfoLauncher.ARG_REG_WEB, InitData.Instance.ArgRegWeb);

                    if (!InitData.Instance.AcsHKLM)
                    {
                        args = args + ActionInfoLauncher.ARG_NOTACSHKLM;
                    }

                    args = args + string.Format(ActionInfoLauncher.ARG_APPSETTINGPATH, ProgramDownload_SettingFileName);

                    AppExecute(Path, args, null, true,false);

                    #endregion

                    //process-end
                    #region 最初のアップデートが失敗、もしくは対象が見つからなかった場合　
                    //Launcherはアップデートが行われたある場合起動する
                    //IsLauncherUpdateはアップデート対象にランチャーが存在するか否か操作する

                    if (aur.IsLauncherUpdate(list))
                    {
                        // If the downloads brought an owner-entry update, it is applied, and the
                        // profile install and client prompt are skipped.
                        aur.AppUpdate(list);
                    }
                    else
                    {
                        if (aur.IsUpdate(list))
                        {
                            aur.AppUpdate(list);
                        }

                        // The profile manager runs hidden and is waited for. Then AppProfileExe
                        // and InstallProfile run before the user is asked about launching.
                        Path = ActionInfoLauncher.Instance.RipPath + "\\Bin\\AppProfileManager\\" + AbAppExecute.profileManager_exe;
                        args = ActionInfoLauncher.ARG_HIDE;

                        AppExecute(Path, args, null, true,false);

                        AppProfileExe ap = new AppProfileExe(true);
                        ap.processStart();

                        InstallProfile();

                        Launch_ClientApplication();
                    }
                    #endregion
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
            finally
            {
                nute.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }
        }
        #endregion 

        #region -- private void Launch_ClientApplication --
        /// <summary>
        /// Asks the QCOM:001 question, naming the product short name and major version. On Yes,
        /// AppRL7Exe is started with its license check off, because both callers reach here only
        /// after the license confirmed; No just returns.
        /// </summary>
        private void Launch_ClientApplication()
        {
            EllerenException nute =
                new EllerenException(i_className + "(Launch_ClientApplication)");

            try {
                string productVersion =
                    PropLocalize.propLiteral.getString("RLPShortName") +
                    PropLocalize.propLiteral.getString("RLPMajorVersion");

                string msg = string.Format(
                    PropLocalize.propMessage.getString("QCOM:001"),
                    productVersion);

                string caption = PropLocalize.propLiteral.getString("CaptionQuestion");

                DialogResult rs = MessageBox.Show(
                        msg,
                        caption,
                        MessageBoxButtons.YesNo,
                        MessageBoxIcon.Asterisk);

                if (rs == DialogResult.Yes)
                {
                    AppRL7Exe avt = new AppRL7Exe(false);
                    avt.processStart();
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
        }
        #endregion 
    }
}

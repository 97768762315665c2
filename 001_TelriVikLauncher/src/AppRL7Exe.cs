/*
 * Starts the main client application once the environment is ready. processStart refuses to run
 * while a named mutex exists, waits for the unitMDC process, and can run the license app. It then
 * either applies pending updates through AppProgramUpMulti, or installs downloaded profiles, runs
 * the notifier, launches the client with a timestamp argument and restarts unitLogServer.
 * initializeApp can clear the license flag beforehand, so that processStart skips the license step
 * when the license already confirms.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using System.Diagnostics;
using System.Threading;
using System.Text;
using NorreRa.Initialize;
using NorreRa.License.Confirm;
using NorreRa.MessageBx;
using NorreRa.EllerenExcept;
using NorreRa.SystemCtrl;
using NorreRa.ComConst;
using NorreRa.RegFile;
using NorreRa.Data.ObjectShare;
using NorreRa.Data.Profile;
using NorreRa.Properties.Excute;
using NorreRa.Properties.Object;
using NorreRa.Properties.Argument;
using NorreRa.Properties.Resource;


namespace TelriVik.Launcher
{
    public class AppRL7Exe : AppRIPExe
    {
        public AppRL7Exe()
        {
            this.i_className = "AppRL7Exe";
        }

        /// <summary>
        /// licenseCheck sets i_licenseCheck, which both initializeApp and processStart read; false
        /// skips both license steps.
        /// </summary>
        public AppRL7Exe(bool licenseCheck)
        {
            this.i_className = "AppRL7Exe";
            i_licenseCheck = licenseCheck;
        }

        /// <summary>
        /// When the license flag is set, loads the print and cut resources, throwing and showing
        /// the ECOM:001 message if either fails. It clears the flag if the CopyCat resources load
        /// and the license confirms. Returns true whenever no exception occurred, even when the
        /// license does not confirm.
        /// </summary>
        public override bool initializeApp()
        {
            bool re = false;
            PropResourceIO resFile = null;
            string errMsg = null;
            NorreRa.License.Confirm.ConfirmLicense e_ConfirmLicense = null;

            EllerenException nute =
                new EllerenException(this.i_className + "(processStart)");

            try
            {
                nute.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                if (i_licenseCheck)
                {
                    resFile = new PropResourceIO();
                    e_ConfirmLicense = new NorreRa.License.Confirm.ConfirmLicense();

                    if (!resFile.SetupPropRipPrn(InitData.Instance.RegRLP) ||
                        !resFile.SetupPropRipCut(InitData.Instance.RegRLP))
                    {
                        nute.SetParameter(EllerenException.OUT_MODE_ERROUT,
                            "Initialzie Error :Cannot read the resource infomation.(1)");
                        errMsg = string.Format(
                            NorreRa.Localize.PropLocalize.propMessage.getString("ECOM:001"), "01");
                        throw new Exception(errMsg);
                    }

                    if (resFile.SetupPropCopyCat() && e_ConfirmLicense.IsLicense())
                    {
                        i_licenseCheck = false;
                    }
                }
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

        public override bool processStart()
        {
            EllerenException nute =
                new EllerenException(this.i_className + "(processStart)");

            RegFileAccess rfa = null;
            AbAppExecute ae = null;
            PropResourceIO resFile = null;

            int re = 0;
            try
            {
                // CheckMigrationTool returns false while the named mutex exists. In that case
                // WCOM:011 is shown and the method returns false without starting anything.
                if (!CheckMigrationTool())
                {
                    nute.SetParameter(EllerenException.OUT_MODE_ERROUT,
                        "Error : MigrationTool Startting");

                    MessageBox.Show(
                        String.Format(NorreRa.Localize.PropLocalize
                        .propMessage
                        .getString("WCOM:011")));
                    throw nute;
                }

                //unitMDC.exe
                bool mdcFound = false;
                // Polls up to 100 times with 300 ms pauses, about 30 seconds in all, for a running
                // unitMDC process. If none appears, WCOM:010 is shown and nothing is launched.
                for (int i = 0; i < 100; i++)
                {
                    Process[] ps = Process.GetProcessesByName("unitMDC");

                    if (ps.Length != 0)
                    {
                        mdcFound = true;
                        break;
                    }

                    Thread.Sleep(300);
                }


                if (!mdcFound)
                {
                    nute.SetParameter(EllerenException.OUT_MODE_ERROUT,
                        "Error : MDC.");

                    MessageBox.Show(
                        String.Format(NorreRa.Localize.PropLocalize
                        .propMessage
                        .getString("WCOM:010")));
                    throw nute;
                }

                // Here the license app runs, and then the CopyCat, print and cut resources are
                // reloaded; each failure ends the method with its numbered message.
                if (i_licenseCheck)
                {
                    resFile = new PropResourceIO();
                    ae = new AppLicenseExe();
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

                // This instance is used only for its helper methods, so its own processStart
                // license check never runs. A LoadSettingXml failure lands in the catch below and
                // makes the method return false.
                AppProgramUpMulti up = new AppProgramUpMulti();
                List<UpdateLaunchCtrl> list = up.LoadSettingXml();

                //Update取得
                if (up.IsUpdate(list))
                {
                    // When any archive is pending, only the update runs; the client is not
                    // launched on this pass.
                    up.AppUpdate(list);
                }
                else
                {

                    //HKLMへのプロファイルのインストール
                    //HKCUには各ユーザーごとにprofilemanagerが走る
                    InstallProfile();

                    // If the notifier fails, the error is output, but the launch still goes on.
                    AppNotifyExe apn = new AppNotifyExe(false);
                    if (!apn.processStart())
                    {
                        nute.SetParameter(EllerenException.OUT_MODE_ERROUT,
                            "Error : Notify.");
                        nute.NtOutwithMode();
                    }

                    string fileName = null;
                    string args = null;
                    string appPath = null;

                    // ArgBat is split into an executable name and its argument string. appPath is
                    // then read with UTF-8 as one line of the bin-folder file under the products
                    // info folder.
                    splitFileName(InitData.Instance.ArgBat, out fileName, out args);
                    Encoding utf = new UTF8Encoding(false);

                    rfa = new RegFileAccess();
                    rfa.Read1Line(
                        InitData.Instance.ProductsInfoDirPath
                        + "\\" + AbComConst.REG_KEY_BINDIR,
                        utf,
                        out appPath);

                    //Invocationをします
                    DateTime utcNow = DateTime.UtcNow;
                    // Packs the UTC time into one number with one field per byte: second in bits
                    // 0–7, minute 8–15, hour 16–23, day 24–31, month 32–39 and the year from bit
                    // 40. For example, hour 10, minute 5 and second 9 give low bits 0x0A0509 =
                    // 656649.
                    ulong invocation = ((ulong)utcNow.Year << 40) + ((ulong)utcNow.Month << 32) + ((ulong)utcNow.Day << 24)
                         + ((ulong)utcNow.Hour << 16) + ((ulong)utcNow.Minute << 8) + (uint)utcNow.Second;
                    string quot = "\"";
                    // Spaces are trimmed from both ends and the arguments are wrapped in double
                    // quotes as one value, so " a b " becomes "\"a b\"" followed by " -t:" and the
                    // number.
                    string tmpargs = args.TrimStart(' ').TrimEnd(' ');
                    args = quot + tmpargs + quot;
                    
                    args = args + " -t:" + invocation;

                    // re holds this launch result only until it is overwritten with 1 after the
                    // branch.
                    re = AppExecute(appPath + "\\" + fileName, args, appPath, false, true);

                    string SetupPath = "";

                    rfa = new RegFileAccess();
                    rfa.Read1Line(
                        InitData.Instance.ProductsInfoDirPath
                        + "\\" + AbComConst.REG_KEY_BINDIR,
                        utf,
                        out appPath);

                    rfa.Read1Line(
                        InitData.Instance.ProductsInfoDirPath
                        + "\\" + AbComConst.REG_KEY_INSTALLDIR,
                        utf,
                        out SetupPath);

                    //unitLogServer.exe
                    Process[] ps = Process.GetProcessesByName("unitLogServer");

                    // Every running unitLogServer process is killed, then the method waits 5
                    // seconds before starting a new one from appPath.
                    if (ps.Length > 0)
                    {

                        foreach (Process ps1 in ps)
                        {
                                ps1.Kill();
                        }

                        Thread.Sleep(5000);
                    }
                    re = AppExecute(appPath + "\\unitLogServer.exe", "", appPath, false, true);
                }
                re = 1;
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

            // Every path that reaches the end of the try sets re to 1, so false comes back only
            // when an exception was caught.
            if (re != 1 )
            {
                return false;
            }

            return true;
       }

        
        private void AppExecute_Admin()
        {
        }


        /// <summary>
        /// HKLMにプロファイルをインストールする
        /// </summary>
        protected override void InstallProfile()
        {
            // Runs only if the install list file exists in the client's profile download folder.
            // The profile manager runs hidden on that list and is waited for, then
            // MoveProfiletoBackupDir is called. Errors are wrapped in this method's exception and
            // rethrown.
            EllerenException nute =
                new EllerenException(i_className + "(InstallProfile)");
            try
            {
                nute.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
                string installListPath = ActionInfoLauncher.Instance.ZenravikClientPath + AbComConst.DOWNLOAD_FOLDER_PROFILE + "\\" + AbComConst.PROFILE_INSTALL_LIST;
                if (File.Exists(installListPath))
                {
                    new AppProfileManagerExe();

                    string file = ActionInfoLauncher.Instance.RipPath + "\\Bin\\AppProfileManager\\" + AbAppExecute.profileManager_exe;
                    string path = ActionInfoLauncher.Instance.RipPath + "\\Bin\\AppProfileManager\\";

                    // Combines the hide flag with the install list path formatted into
                    // ARG_PF_INST_LIST.
                    string param = ActionInfoLauncher.ARG_HIDE + string.Format(ActionInfoLauncher.ARG_PF_INST_LIST, installListPath);
                    AppExecute(file, param, path, true, true);

                    MoveProfiletoBackupDir();
                }


            }
            catch (EllerenException nue)
            {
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


        /// <summary>
        /// マイグレーションツールが起動中か確認
        /// </summary>
        /// <returns></returns>
        protected bool CheckMigrationTool()
        {
           // Opening the named mutex succeeds while it exists, which leaves the result false.
           // WaitHandleCannotBeOpenedException means no such mutex exists, so true is returned and
           // startup may go on.
           bool returnValue = false;
           try
           {
               //名前付きMutex取得
               Mutex.OpenExisting("hRasterLink7MigrationTool");

              
           }catch ( WaitHandleCannotBeOpenedException )
           {
               returnValue = true;
           }

           return returnValue;
        }

    }
}

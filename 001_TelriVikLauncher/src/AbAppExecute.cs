/*
 * Provides the shared machinery for the launcher's modes: each subclass implements processStart,
 * and this base adds child-process launching, profile installation and launching of the web info
 * viewer. AppExecute starts a process with redirected output and returns either the child's exit
 * code (when waiting) or 1 (when not). InstallProfile runs ProfileManager synchronously on a
 * downloaded install list, then calls MoveProfiletoBackupDir to archive the downloaded files and
 * delete the list. AppExecute, InstallProfile, MoveProfiletoBackupDir and ZenravikWebInfoExecute
 * catch and report their own exceptions, so callers see failure only through return values.
 * processFinish closes the com and log DLL sessions and belongs after the mode has run.
 */
using System;

using System.Diagnostics;
using System.IO;
using System.Windows.Forms;

using NorreRa;
using NorreRa.ComConst;
using NorreRa.ComVar;
using NorreRa.Dlg;
using NorreRa.LicenseIO;
using NorreRa.NtComDll;
using NorreRa.NtLogDll;
using NorreRa.FileCtrl;
using NorreRa.Code;
using NorreRa.EllerenExcept;
using NorreRa.Initialize;
using NorreRa.Rmi;

namespace TelriVik.Launcher {
    public abstract class AbAppExecute
    {
        /// <summary>
        /// Holds only the file name; InstallProfile joins it to RipPath\Bin to get the full path.
        /// </summary>
        static protected string profileManager_exe = "ProfileManager.exe";

        /// <summary>
        /// Prefixes each EllerenException context name, giving for example
        /// "AbAppExecute(AppExecute)"; subclasses overwrite it in their constructors so logs name
        /// the concrete class.
        /// </summary>
        protected  string i_className = "AbAppExecute";
        #region MethodAbstract
        /// <summary>
        /// Each mode's entry point; returning false tells the caller the mode's work failed.
        /// </summary>
        public abstract bool processStart();
        #endregion
        #region Method interface


        public AbAppExecute()
        {
        }

        /// <summary>
        /// Finalizes the com DLL session and then the log DLL session; nothing in this class opens
        /// them again, so call it once, after processStart.
        /// </summary>
        public virtual void processFinish()
        {
            NtComDllCtrl.NtWebClientCom_Finalize();
            NtLogDllCtrl.NtWebClientLog_Finalize();

        }
        /// <summary>
        /// The default does no setup and reports success; subclasses override it for checks such as
        /// the license lookup.
        /// </summary>
        public virtual bool initializeApp()
        {
            bool isInit = true;
            return isInit;

        }
        #endregion
        #region protected method
        /// <summary> applications execute.
        /// </summary>
        /// <param name="appName">execute application name full path.</param>
        /// <param name="arg">execute application arg.</param>
        /// <param name="directory">current directory full path.</param>
        /// <returns>exit code when waiting for exit / 1 when not waiting / 0 on error</returns>
        protected virtual int AppExecute(string appName, string arg, string directory, bool isWaitExit, bool isWindowdisp)
        {
            // Stays 0 when an exception is caught, so a failed start reaches the caller as 0.
            int iRet = 0;
            Process process;
            EllerenException mex = new EllerenException(i_className + "(AppExecute)");
            try
            {
                mex.NtLogOut(NtComDllCtrl.NT_COM_LOG_DEBUG_MIDDLE, "Start--->");

                process = new Process ();
                // UseShellExecute must be false, or the process class refuses
                // RedirectStandardOutput.
                process.StartInfo.UseShellExecute = false;
                process.StartInfo.RedirectStandardOutput = true;
                process.StartInfo.FileName = appName;
                process.StartInfo.Arguments = arg;
                // Monoは末尾が\の作業フォルダでは子プロセスを起動できないため、末尾の\を除く
                process.StartInfo.WorkingDirectory = (directory == null) ? null : directory.TrimEnd('\\');
                // CreateNoWindow takes isWindowdisp directly, so passing true starts the child
                // with no console window.
                process.StartInfo.CreateNoWindow = isWindowdisp;
                process.Start ();
                // Starts reading the redirected output asynchronously, which keeps the child from
                // blocking on a full pipe; no OutputDataReceived handler is attached, so the lines
                // are read and dropped.
                process.BeginOutputReadLine ();
                if (isWaitExit)
                {
                // Blocks the calling thread until the child exits.
                process.WaitForExit ();
                    iRet = process.ExitCode;
                }
                else
                {
                    // Without waiting, 1 only means the process was started.
                    iRet = 1;
                }

            }
            catch (EllerenException mex2)
            {
                // An EllerenException carries its own output mode and reports itself by that mode.
                mex2.NtOutwithMode();
            }
            catch (Exception ex)
            {
                // Any other exception has its message attached and is shown in an error dialog;
                // iRet keeps its last value.
                mex.SetParameter(ex.Message);
                mex.NtErrOutWithDialog();
            }
            finally
            {
                mex.NtLogOut(NtComDllCtrl.NT_COM_LOG_DEBUG_MIDDLE, "End <---");
            }
            return iRet;
        }
        /// <summary>
        /// Does nothing unless the install list exists. ProfileManager runs synchronously, so the
        /// files are moved to backup only after it has finished reading them.
        /// </summary>
        protected virtual void InstallProfile()
        {
            string profileInstallListFile = null;
            string exeApp = null;
            string arg = null;
            string install_list = null;
            string regRIP = null;
            string runArg = null;
            string dir = null;
            int iRet = 0;

            EllerenException mex = new EllerenException(i_className + "(InstallProfile)");
            try
            {
                mex.NtLogOut(NtComDllCtrl.NT_COM_LOG_DEBUG_MIDDLE, "Start--->");
                // The list's path is ZenravikClientPath + the profile download folder + "\" + the
                // list name; MoveProfiletoBackupDir builds the same path to delete it.
                profileInstallListFile = ActionInfoLauncher.Instance.ZenravikClientPath + AbComConst.DOWNLOAD_FOLDER_PROFILE + "\\" + AbComConst.PROFILE_INSTALL_LIST;

                if (File.Exists(profileInstallListFile))
                {
                    exeApp = ActionInfoLauncher.Instance.RipPath + "\\Bin\\" + profileManager_exe;
                    dir = ActionInfoLauncher.Instance.RipPath + "\\Bin\\";

                    install_list = String.Format(ActionInfoLauncher.ARG_PF_INST_LIST, profileInstallListFile);
                    regRIP = String.Format(ActionInfoLauncher.ARG_REG_RIP, InitData.Instance.ArgRegRLP);
                    // The three parts are joined with no separator, so any spacing between
                    // arguments must come from the ARG_ format strings.
                    runArg = ActionInfoLauncher.ARG_HIDE + install_list + regRIP;

                    //Profile
                    iRet = AppExecute(exeApp, runArg, dir, true, true);

                    //profileダウンロードファイルをバックアップフォルダにmove
                    MoveProfiletoBackupDir();
                }

            }
            catch (EllerenException mex2)
            {
                mex2.NtOutwithMode();
            }
            catch (Exception ex)
            {
                mex.SetParameter(ex.Message);
                mex.NtErrOutWithDialog();
            }
            finally
            {
                mex.NtLogOut(NtComDllCtrl.NT_COM_LOG_DEBUG_MIDDLE, "End <---");
            }
        }
        /// <summary>
        /// Moves the top-level files of the profile temp folder into a timestamped backup folder,
        /// then deletes the install list so a later InstallProfile does not run again.
        /// </summary>
        protected void MoveProfiletoBackupDir()
        {
            string profileInstallListFile = null;
            string dir = null;
            string backupDir = null;
            string destfilename = null;
            string[] fileList;

            EllerenException mex = new EllerenException(i_className + "(InstallProfile)");
            try
            {
                mex.NtLogOut(NtComDllCtrl.NT_COM_LOG_DEBUG_MIDDLE, "Start--->");
                dir = ActionInfoLauncher.Instance.ZenravikClientPath + AbComConst.DOWNLOAD_FOLDER_PROFILE + AbComConst.TEMP_FOLDER;
                // The folder name is the current time in dtFormat; File.Move throws if a file of
                // the same name is already in that folder.
                backupDir = ActionInfoLauncher.Instance.ZenravikClientPath + AbComConst.BACKUP_PROFILE_FOLDER + "\\" + System.DateTime.Now.ToString(ActionInfoLauncher.dtFormat);

                // Directory.GetFiles throws if the temp folder is missing; the catch then reports
                // the error, and the install list is not deleted.
                fileList = Directory.GetFiles(dir, "*", SearchOption.TopDirectoryOnly);
                if (fileList.Length > 0)
                {
                    // The backup folder is created only when there is at least one file to move.
                    Directory.CreateDirectory(backupDir);
                    for (int i = 0; i < fileList.Length; i++)
                    {
                        destfilename = backupDir + "\\" + Path.GetFileName(fileList[i]);
                        File.Move(fileList[i], destfilename);
                    }
                }
                //インストールリストを削除
                profileInstallListFile = ActionInfoLauncher.Instance.ZenravikClientPath + AbComConst.DOWNLOAD_FOLDER_PROFILE + "\\" + AbComConst.PROFILE_INSTALL_LIST;
                // File.Delete raises no error when the list is already gone.
                File.Delete(profileInstallListFile);

            }
            catch (EllerenException mex2)
            {
                mex2.NtOutwithMode();
            }
            catch (Exception ex)
            {
                mex.SetParameter(ex.Message);
                mex.NtErrOutWithDialog();
            }
            finally
            {
                mex.NtLogOut(NtComDllCtrl.NT_COM_LOG_DEBUG_MIDDLE, "End <---");
            }
            return;
        }

        /// <summary>
        /// 広告アプリの実施
        /// </summary>
        public void ZenravikWebInfoExecute()
        {
            EllerenException mex = new EllerenException(i_className + "(ZenravikWebInfoExecute)");
            try
            {
                // Only the program-download and profile-download modes start the viewer.
                if (InitData.Instance.ModeElleren == AbComConst.MODE_PROFILEDL ||
                    InitData.Instance.ModeElleren == AbComConst.MODE_PROGRAMDL)
                {
                    // The viewer receives a printer folder under RipPath as its argument. It
                    // starts without waiting, and only when both the executable and that folder
                    // exist.
                    var arg = ActionInfoLauncher.Instance.RipPath + "\\Printer\\RL01";
                    var exeApp = ActionInfoLauncher.Instance.ZenravikClientPath + "\\Bin\\ZenravikWebInfo.exe";
                    var dir = ActionInfoLauncher.Instance.ZenravikClientPath + "\\Bin";
                    if (File.Exists(exeApp) && Directory.Exists(arg))
                    {
                        AppExecute(exeApp, arg, dir, false, true);
                    }

                }
           }
            catch (EllerenException mex2)
            {
                mex2.NtOutwithMode();
            }
            catch (Exception ex)
            {
                mex.SetParameter(ex.Message);
                mex.NtErrOutWithDialog();
            }
            finally
            {
                mex.NtLogOut(NtComDllCtrl.NT_COM_LOG_DEBUG_MIDDLE, "End <---");
            }

        }

        #endregion

    }
}

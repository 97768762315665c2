/*
 * Chooses the AbAppExecute subclass for InitData.Instance.ModeElleren by testing the modes in
 * order and stopping at the first match. Several modes share one class: the two plain license
 * modes, the three uninstall-license modes, and the printer-manager and profile-manager modes. An
 * undefined mode is reported inside the method, which then returns null, so the caller has to
 * check for null before calling initializeApp or processStart.
 */
using System;
using System.Windows.Forms;

using NorreRa;
using NorreRa.ComConst;
using NorreRa.ComVar;
using NorreRa.Code;
using NorreRa.Dlg;
using NorreRa.FileCtrl;
using NorreRa.Initialize;
using NorreRa.LicenseIO;
using NorreRa.EllerenExcept;
using NorreRa.NtComDll;


namespace TelriVik.Launcher
{
    /// <summary>
    /// Launcherの制御クラス  
    /// </summary>
    class ActionLauncher
    {
        private string i_className = "ActionLauncher";
        #region public method

        public ActionLauncher()
        {
        }
        /// <summary>
        /// 引数で指定されている機能を決定します。
        /// </summary>
        /// <returns>生成したAbAppExecuteの派生クラス
        /// モードが未定義の場合はnull</returns>
        public AbAppExecute createAppliMode()
        {
            // Stays null on every failure path, so null is the only error signal the caller
            // receives.
            AbAppExecute appExe = null;

            EllerenException mex = new EllerenException(i_className + "(createAppliMode)");
            try
            {
                mex.NtLogOut(NtComDllCtrl.NT_COM_LOG_DEBUG_MIDDLE, "Start--->");

                if (InitData.Instance.ModeElleren == AbComConst.MODE_LICENSE)
                {
                    // MODE_LICENSE and MODE_MPM_LICENSE both map to AppLicenseExe.
                    appExe = new AppLicenseExe();
                }
                else if (InitData.Instance.ModeElleren == AbComConst.MODE_RL7EXE)
                {
                    appExe = new AppRL7Exe();
                }
                else if (InitData.Instance.ModeElleren == AbComConst.MODE_PROFILEMANAGER7)
                {
                    appExe = new AppProfileManagerExe();
                }
                else if (InitData.Instance.ModeElleren == AbComConst.MODE_LAUNCHUPDATE)
                {
                    appExe = new AppProgramUpMulti();
                }
                else if (InitData.Instance.ModeElleren == AbComConst.MODE_SETUP)
                {
                    appExe = new AppSetupExe();
                }
                else if (InitData.Instance.ModeElleren == AbComConst.MODE_MPM_LICENSE)
                {
                    appExe = new AppLicenseExe();
                }
                else if (InitData.Instance.ModeElleren == AbComConst.MODE_SIMPLEPOP_LICENSE ||
                         InitData.Instance.ModeElleren == AbComConst.MODE_CAMLINK2_LICENSE)
                {
                    // Uses the user-registration license flow, the same class AppCAMLINK2Exe runs
                    // when its license check fails.
                    appExe = new AppUserRegistLicenseExe();
                }

                else if (InitData.Instance.ModeElleren == AbComConst.MODE_PROGRAMDL)
                {
                    appExe = new AppProgramExe();
                }
                else if (InitData.Instance.ModeElleren == AbComConst.MODE_PROFILEDL)
                {
                    appExe = new AppProfileExe();
                }
                else if (InitData.Instance.ModeElleren == AbComConst.MODE_RIPEXE)
                {
                    appExe = new AppRIPExe();
                }
                else if (InitData.Instance.ModeElleren == AbComConst.MODE_MPMEXE )
                {
                    appExe = new AppMpmExe();
                }
                else if (InitData.Instance.ModeElleren == AbComConst.MODE_SIMPLEPOPEXE)
                {
                    appExe = new AppSimplePOPExe();
                }
                else if (InitData.Instance.ModeElleren == AbComConst.MODE_CAMLINK2EXE)
                {
                    appExe = new AppCAMLINK2Exe();
                }
                else if (InitData.Instance.ModeElleren == AbComConst.MODE_MPM_UNINST_LICENSE ||
                         InitData.Instance.ModeElleren == AbComConst.MODE_SIMPLEPOP_UNINST_LICENSE ||
                         InitData.Instance.ModeElleren == AbComConst.MODE_CAMLINK2_UNINST_LICENSE)
                {
                    // All three uninstall-license modes use one class.
                    appExe = new AppUninstLicense();
                }
                else if (InitData.Instance.ModeElleren == AbComConst.MODE_PRINTERMANAGER)
                {
                    // The printer-manager and profile-manager modes both construct AppRIPExe with
                    // false, unlike MODE_RIPEXE, which uses the parameterless constructor.
                    appExe = new AppRIPExe(false);
                }
                else if (InitData.Instance.ModeElleren == AbComConst.MODE_PROFILEMANAGER )
                {
                    appExe = new AppRIPExe(false);
                }
                else if (InitData.Instance.ModeElleren == AbComConst.MODE_AGLICENSEPAGE)
                {
                    appExe = new AppAgBrowser();
                }

                else if (InitData.Instance.ModeElleren == AbComConst.MODE_NOTIFYSETTING)
                {
                    appExe = new AppNotifyExe();
                }

                else
                {
                    mex.SetParameter(EllerenException.OUT_MODE_ERROUT, "ModeElleren not define error.");
                    // Caught by the handler below, which reports the error by its output mode;
                    // control then continues to the return, which yields null.
                    throw mex;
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
            return appExe;
        }
        #endregion
    }
}

/*
 * Starts the license program under the client's Bin folder, passing the RIP key, web key, mode
 * and, when HKLM is not used, an extra flag, and reports success only when the launch returns 1.
 */
using System;

using Microsoft.Win32;

using NorreRa.EllerenExcept;
using NorreRa.Exec;
using NorreRa.RegFile;

using NorreRa.ComConst;
using NorreRa.Initialize;

namespace TelriVik.Launcher
{
    class AppLicenseExe : AbAppExecute
    {
        /// <summary>
        /// The executable looked for in the Bin folder under ZenravikClientPath.
        /// </summary>
        private static string moduleName = "AppWebcLicense.exe";

        public AppLicenseExe()
        {
            i_className = "AppLicenseExe";
        }

        /// <summary>
        /// ZenravikClientPath must already be set, as setupInstallFolderPath does, or the built
        /// path will not point at the client.
        /// </summary>
        public override bool processStart()
        {
            // 本関数中に使用する変数
            string appPath;
            string strArg;
            int iRet = 0;

            EllerenException myException = new EllerenException(i_className + "(processStart)");

            try
            {
                myException.NtLogOut(1, "Start--->");

                // ZENRAVIKClientFolder + '¥Bin¥' + AppWebcLicense.exe
                appPath = ActionInfoLauncher.Instance.ZenravikClientPath + "\\Bin\\" + moduleName;
                // パラメータ
                strArg = String.Format(ActionInfoLauncher.ARG_REG_RIP, InitData.Instance.ArgRegRLP) +
                            String.Format(ActionInfoLauncher.ARG_REG_WEB, InitData.Instance.ArgRegWeb) +
                                String.Format(ActionInfoLauncher.ARG_ELLEREN_MODE, InitData.Instance.ModeElleren);
                // ARG_NOTACSHKLM is appended after the three formatted arguments only when AcsHKLM
                // is off.
                if (!InitData.Instance.AcsHKLM)
                {
                    strArg = strArg + ActionInfoLauncher.ARG_NOTACSHKLM;
                }

                iRet = AppExecute(appPath, strArg, null, true, false);
            }
            catch (EllerenException e)
            {
                e.NtOutwithMode();
            }
            catch (Exception sytemEx)
            {
                myException.SetParameter(sytemEx.Message);
                myException.NtErrOutWithDialog();
            }
            finally
            {
                myException.NtLogOut(1, "End <---");
            }

            // iRet starts at 0, so a caught exception or any result other than 1 yields false.
            if (iRet != 1)
            {
                return false;
            }

            return true;
        }
    }
}

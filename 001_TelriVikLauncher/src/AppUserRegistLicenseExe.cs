/*
 * Runs AppWebcLicense.exe from the Bin folder under ZenravikClientPath, passing registry, web,
 * product-info and mode settings taken from InitData. Both the SimplePOP launcher and the
 * uninstall license release create it. The mode argument maps the SimplePOP and CamLink2 exe modes
 * to their license modes and passes any other mode through unchanged.
 */
using System;
using NorreRa.EllerenExcept;
using NorreRa.ComConst;
using NorreRa.Initialize;

namespace TelriVik.Launcher
{
    /// <summary>
    /// 登録ライセンス情報モジュール執行クラス
    /// </summary>
    class AppUserRegistLicenseExe : AbAppExecute
    {
        /// <summary>
        /// モジュール名
        /// </summary>
        private static String moduleName = "AppWebcLicense.exe";

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public AppUserRegistLicenseExe()
        {
            i_className = "AppUserRegistLicenseExe";
        }

        /// <summary>
        ///  アプリケーション固有の起動処理
        ///  （アプリケーションを起動する）
        /// </summary>
        /// <returns>
        /// 成功時：true
        /// 失敗時：false
        /// </returns>
        public override bool processStart()
        {
            string strExePath;
            string strExeArg;

            // Holds the AppExecute result; the method returns true only when it equals
            // NT_COMDLL_SUCCESS_OK, and it stays 0 if an exception is caught first.
            int ret = 0;

            // 例外作成(作成程度時点は、正常系扱い)
            EllerenException inex = new EllerenException(i_className + "(processStart)");

            // ログ出力
            try
            {
                // 開始ログ出力
                inex.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                //-----------------------------
                // 引数を組む
                //-----------------------------
                strExePath = ActionInfoLauncher.Instance.ZenravikClientPath + "\\Bin\\" + moduleName;
                // The three fixed arguments are always present, in this order: RLP registry path,
                // web registry path, product info folder.
                strExeArg = String.Format(ActionInfoLauncher.ARG_REG_RIP, InitData.Instance.ArgRegRLP)
                                  + String.Format(ActionInfoLauncher.ARG_REG_WEB, InitData.Instance.ArgRegWeb)
                                  + String.Format(ActionInfoLauncher.ARG_PRODUCTINFO, InitData.Instance.ProductsInfoDirPath);

                // The extra flag is appended only when InitData reports that HKLM access is not
                // available.
                if (InitData.Instance.AcsHKLM == false)
                {
                    strExeArg += ActionInfoLauncher.ARG_NOTACSHKLM;
                }

                if (InitData.Instance.ModeElleren == AbComConst.MODE_SIMPLEPOPEXE)
                {
                    // For example, MODE_SIMPLEPOPEXE is sent as MODE_SIMPLEPOP_LICENSE, not as
                    // itself.
                    strExeArg += String.Format(ActionInfoLauncher.ARG_ELLEREN_MODE, AbComConst.MODE_SIMPLEPOP_LICENSE);
                }
                else if (InitData.Instance.ModeElleren == AbComConst.MODE_CAMLINK2EXE)
                {
                    strExeArg += String.Format(ActionInfoLauncher.ARG_ELLEREN_MODE, AbComConst.MODE_CAMLINK2_LICENSE);
                }
                else
                {
                    // Any other mode, including the uninstall modes left in place by
                    // AppUninstLicense, is forwarded as it is.
                    strExeArg += String.Format(ActionInfoLauncher.ARG_ELLEREN_MODE, InitData.Instance.ModeElleren);
                }


                //-----------------------------
                // アプリケーションを実行する
                //-----------------------------
                ret = AppExecute(
                    strExePath,
                    strExeArg,
                    null,
                    true,
                    false);
            }
            catch (EllerenException e)
            {
                e.NtOutwithMode();
            }
            catch (System.Exception e)
            {
                inex.SetParameter(e.Message);
                inex.NtErrOutWithDialog();
            }
            finally
            {
                // 終了ログ出力
                inex.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            // The constant is cast to int here because ret holds the int result from AppExecute.
            if (ret != (int)NtComConst.NT_COMDLL_SUCCESS_OK)
            {
                return false;
            }
            else
            {
                return true;
            }

        }

    }
}

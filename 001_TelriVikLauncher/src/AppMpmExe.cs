/*
 * Launches mpm3.exe from the Bin folder under RipPath once the product is licensed. initializeApp
 * stores the license state in the shared ActionInfoLauncher.Instance.CheckLicense, and
 * processStart reads it, so initializeApp must run first. When the product is unlicensed,
 * processStart runs AppLicenseExe in MPM license mode and reloads three resource sets before it
 * goes on. It then builds the command line from the user ID, a random check value that is also
 * written to the registry, and the serial key when one can be read. That command line goes to the
 * base class AppExecute.
 */
using System;
using System.Text;
using NorreRa.EllerenExcept;


namespace TelriVik.Launcher
{
    /// <summary>
    /// アプリケーション固有クラス
    /// mpm.exe実行クラス
    /// </summary>
    class AppMpmExe : AbAppExecute
    {
        /// <summary>
        /// ライセンス認証チェック有無
        /// (true：認証チェックを行う。以外：認証チェックを行わない)
        /// </summary>
        private bool i_licenseCheck = true;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public AppMpmExe()
        {
            i_className = "AppMpmExe";
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="pr_licenseCheck">ライセンス認証結果</param>
        public AppMpmExe(bool pr_licenseCheck)
        {
            i_className = "AppMpmExe";
            // Passing false makes initializeApp report the product as licensed without asking
            // ConfirmLicense.
            i_licenseCheck = pr_licenseCheck;
        }


        /// <summary>
        /// アプリケーションの初期化処理
        /// 
        /// ライセンス認証結果を取得する。
        /// 
        /// </summary>
        /// <returns>
        /// 成功時：true
        /// 失敗時：false
        /// </returns>
        public override bool initializeApp()
        {
            // Stays false if anything throws before the end of the try block, and the caller then
            // treats initialization as failed.
            bool ret = false;

            // 例外作成(作成程度時点は、正常系扱い)
            EllerenException inex = new EllerenException(i_className + "(initializeApp)");

            // ログ出力
            try
            {
                // 開始ログ出力
                inex.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
                // ライセンスチェック
                NorreRa.License.Confirm.ConfirmLicense cl = new NorreRa.License.Confirm.ConfirmLicense();
                // The result goes into the launcher-wide singleton because processStart reads it
                // from there rather than from this object.
                if (i_licenseCheck == true)
                {
                    ActionInfoLauncher.Instance.CheckLicense = cl.IsLicense();
                }
                else
                {
                    ActionInfoLauncher.Instance.CheckLicense = true;
                }
                // A false license result still counts as a successful initialization, because
                // processStart handles the unlicensed case.
                ret = true;
            }
            catch (EllerenException e)
            {
                // The exception reports itself through its own output mode instead of being
                // rethrown, so the method just returns false.
                e.NtOutwithMode();
            }
            catch (System.Exception e)
            {
                inex.SetParameter(e.Message);
                // Any other exception is wrapped with its message and shown as an error dialog.
                inex.NtErrOutWithDialog();
            }
            finally
            {
                // ログ出力
                inex.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return ret;
        }

        /// <summary>
        /// アプリケーション固有の起動処理
        /// （アプリケーションを起動する）
        /// 
        /// MPM.exeを実行する。
        /// 
        /// </summary>
        /// <returns>
        /// 成功時：true
        /// 失敗時：false
        /// </returns>
        public override bool processStart()
        {
            // Holds the AppExecute result and keeps 0 when an exception is caught before the
            // launch.
            int ret = 0;

            // 例外作成(作成程度時点は、正常系扱い)
            EllerenException inex = new EllerenException(i_className + "(processStart)");

            // ログ出力
            try
            {
                // 開始ログ出力
                inex.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 未認証時交付前処理
                if (!ActionInfoLauncher.Instance.CheckLicense)
                {
                    // 製品稼働ライセンス確認呼出し
                    NorreRa.Initialize.InitData.Instance.ModeElleren = NorreRa.ComConst.AbComConst.MODE_MPM_LICENSE;
                    // ModeElleren was just set to MPM license mode, and that mode is in place
                    // while the AppLicenseExe run created here executes.
                    AbAppExecute licensLauncher = new AppLicenseExe();
                    // A failed license run stops the launch: the throw lands in the
                    // EllerenException catch below, and mpm3.exe is never started.
                    if (!licensLauncher.processStart())
                    {
                        inex.SetParameter(EllerenException.OUT_MODE_ERROUT, "Error : License.");
                        throw inex;
                    }
                    // リソース情報を再読み込みする
                    NorreRa.Properties.Resource.PropResourceIO pro_rw = new NorreRa.Properties.Resource.PropResourceIO();
                    // After a license run the stored resource data is read again: copy data first,
                    // then the print and cut sets for the RegRLP path. The first failure aborts
                    // with its numbered message, (1) to (3).
                    if (!pro_rw.SetupPropCopyCat())
                    {
                        inex.SetParameter(EllerenException.OUT_MODE_ERROUT, "Initialzie Error :Cannot read the resource infomation.(1)");
                        throw inex;
                    }

                    if (!pro_rw.SetupPropRipPrn(NorreRa.Initialize.InitData.Instance.RegRLP))
                    {
                        inex.SetParameter(EllerenException.OUT_MODE_ERROUT, "Initialzie Error :Cannot read the resource infomation.(2)");
                        throw inex;
                    }

                    if (!pro_rw.SetupPropRipCut(NorreRa.Initialize.InitData.Instance.RegRLP))
                    {
                        inex.SetParameter(EllerenException.OUT_MODE_ERROUT, "Initialzie Error :Cannot read the resource infomation.(3)");
                        throw inex;
                    }
                }

                //------------------------
                // mpm.exeの起動準備
                //------------------------

                // シリアルキーを読み取る
                string SERIAL_KEY = null;
                // The license is queried again instead of reusing CheckLicense, since the license
                // run above may have changed it. SERIAL_KEY stays null when the product is still
                // unlicensed.
                NorreRa.License.Confirm.ConfirmLicense confirmLicense = new NorreRa.License.Confirm.ConfirmLicense();

                if (confirmLicense.IsLicense())
                {
                    string lsBuf = ((NorreRa.Properties.Resource.AbPropResouece)NorreRa.Properties.Resource.PropResource.propCopyCat).propSerialKey;

                    // The stored serial key passes through CodeCtrl.CodeString with
                    // CODE_FLG3_PARAM before it is used on the command line.
                    NorreRa.Code.CodeCtrl.CodeString(false, NorreRa.ComConst.AbComConst.CODE_FLG3_PARAM, lsBuf, out SERIAL_KEY);
                }

                //ユーザID
                string PRODUCT_USER_ID = ActionInfoLauncher.DEFAULT_USERID;

                // Unlicensed installs keep DEFAULT_USERID; licensed ones must have a user ID in
                // the registry.
                NorreRa.License.Confirm.ConfirmLicense confirmLicense2 = new NorreRa.License.Confirm.ConfirmLicense();

                //ユーザーIDの読み出し(登録済ならばあり、未登録ならば既定値)
                if (confirmLicense2.IsLicense())
                {
                    // REG_MAX_KEY_SIZE sets the buffer capacity for GetSzEntry, which reads from
                    // the local machine hive under RegRLP.
                    StringBuilder strUserIdBuf = new StringBuilder(NorreRa.ComConst.AbComConst.REG_MAX_KEY_SIZE);
                    NorreRa.NtComDll.NtComDllCtrl.GetSzEntry(
                                            NorreRa.ComConst.AbComConst.REG_LOCAL_MACHINE,
                                            NorreRa.Initialize.InitData.Instance.RegRLP,
                                            NorreRa.ComConst.AbComConst.REG_KEY_USERID,
                                            strUserIdBuf);


                    // For a licensed install an empty read is a hard error, so mpm3.exe is not
                    // started.
                    if (String.IsNullOrEmpty(strUserIdBuf.ToString()))
                    {
                        inex.SetParameter(EllerenException.OUT_MODE_ERROUT, "Cannot read user id.");
                        throw inex;
                    }

                    // The registry value is converted with CODE_FLG2_KEY, a different flag from
                    // the one the serial key uses.
                    NorreRa.Code.CodeCtrl.CodeString(false, NorreRa.ComConst.AbComConst.CODE_FLG2_KEY, strUserIdBuf.ToString(), out PRODUCT_USER_ID);
                }

                //安全対策用(通信キャプチャ等を使用した不正なEXEの動作を防ぐため）
                //(33331 + 0～199) の乱数を生成
                int checkNum;      //0～199の間の乱数を取得
                using (System.Security.Cryptography.RNGCryptoServiceProvider secureRand = new System.Security.Cryptography.RNGCryptoServiceProvider())
                {
                    byte[] randBuf = new byte[4];
                    secureRand.GetBytes(randBuf);
                    // Four random bytes are read as an unsigned 32-bit number and reduced modulo
                    // 200, giving 0 to 199; for example, 4294967295 % 200 = 95.
                    checkNum = (int)(BitConverter.ToUInt32(randBuf, 0) % 200);
                }

                // The same draw is stored as a DWORD under REG_KEY_EXE_CHECK before the process
                // starts, so the registry value and the command-line value come from one number.
                NorreRa.NtComDll.NtComDllCtrl.SetDWordEntry(
                                    NorreRa.ComConst.AbComConst.REG_LOCAL_MACHINE,
                                    NorreRa.Initialize.InitData.Instance.RegRLP,
                                    NorreRa.ComConst.AbComConst.REG_KEY_EXE_CHECK,
                                    (uint)checkNum);

                // The argument carries the offset value; for example, checkNum 95 becomes 33426.
                String wrk_EXE_CHECK = String.Format(ActionInfoLauncher.ARG_EXE_CHECK, (33331 + checkNum));

                //MPM.exe名称
                string MPM_EXE_NAME = ActionInfoLauncher.Instance.RipPath + "\\Bin\\" + "mpm3.exe";

                //MPM.exeパス
                string MPM_EXE_PATH = ActionInfoLauncher.Instance.RipPath + "\\" + "Bin" + "\\";

                //起動引数編集をする
                string EXE_ARG = String.Format(ActionInfoLauncher.ARG_USERID, PRODUCT_USER_ID)
                                 + wrk_EXE_CHECK;

                //シリアルキーが読み取れた場合、
                //起動時引数にシリアルキーを連結する。
                if (String.IsNullOrEmpty(SERIAL_KEY) == false)
                {
                    // Arguments run in this order: user ID, check value, then the serial key, but
                    // only when it was read and converted to a non-empty string.
                    EXE_ARG += String.Format(ActionInfoLauncher.ARG_SERIALKEY, SERIAL_KEY);
                }

                //------------------------
                // mpm.exeを実行する
                //------------------------
                ret = AppExecute(
                     MPM_EXE_NAME,
                     EXE_ARG,
                     MPM_EXE_PATH,
                     false,
                     true);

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

            // True is returned only when the AppExecute result equals NT_COMDLL_SUCCESS_OK.
            if (ret != NtComConst.NT_COMDLL_SUCCESS_OK)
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

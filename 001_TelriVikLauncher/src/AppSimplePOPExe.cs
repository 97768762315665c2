/*
 * Launches SimplePop.exe from the RipPath folder, first running the user-registration license tool
 * when the product is not licensed. initializeApp records the license state in
 * ActionInfoLauncher.Instance.CheckLicense, and processStart reads it afterwards. processStart
 * joins the output of createArg and InitData's ModeAdvance value, separated by a space, to form
 * the command line. createArg turns the current UTC time into seven numbers. Mod computes each one
 * as a power of a time part, modulo a number converted from a constant string.
 */
using System;
using NorreRa.EllerenExcept;

namespace TelriVik.Launcher
{
    /// <summary>
    /// アプリケーション固有クラス
    /// SimplePOP.exe実行クラス
    /// </summary>
    class AppSimplePOPExe : AbAppExecute
    {
        /// <summary>
        /// ライセンス認証チェック有無
        /// (true：認証チェックを行う。以外：認証チェックを行わない)
        /// </summary>
        private bool i_licenseCheck = true;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public AppSimplePOPExe()
        {
            i_className = "AppSimplePOPExe";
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
                if (i_licenseCheck == true)
                {
                    // processStart reads this value through the singleton to decide whether the
                    // license tool must run.
                    ActionInfoLauncher.Instance.CheckLicense = cl.IsLicense();
                }
                else
                {
                    ActionInfoLauncher.Instance.CheckLicense = true;
                }
                ret = true;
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
                // ログ出力
                inex.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return ret;
        }

        /// <summary>
        /// アプリケーション固有の起動処理
        /// （アプリケーションを起動する）
        /// 
        /// SimplePOP.exeを実行する。
        /// 
        /// </summary>
        /// <returns>
        /// 成功時：true
        /// 失敗時：false
        /// </returns>
        public override bool processStart()
        {
            // Keeps 0 if an exception is caught before the launch; the return below is true only
            // when this equals NT_COMDLL_SUCCESS_OK.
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
                    // 製品稼働ライセンス確認呼び出し
                    AbAppExecute licensLauncher = new AppUserRegistLicenseExe();
                    // The license tool runs with whatever ModeElleren is current, and
                    // AppUserRegistLicenseExe maps the SimplePOP exe mode to its license mode
                    // itself.
                    if (!licensLauncher.processStart())
                    {
                        inex.SetParameter(EllerenException.OUT_MODE_ERROUT, "Error : License.");
                        throw inex;
                    }

                    // リソース情報を再読み込みする
                    NorreRa.Properties.Resource.PropResourceIO pro_rw = new NorreRa.Properties.Resource.PropResourceIO();
                    // Unlike the MPM launcher, this reloads copy data for the current ModeElleren.
                    // Any of the three failures aborts the launch through the EllerenException
                    // catch, so SimplePop.exe is not started.
                    if (!pro_rw.SetupPropCopyCat(NorreRa.Initialize.InitData.Instance.ModeElleren))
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

                //----------------------
                // SimplePOP.exe名称
                //----------------------
                string POP_EXE_NAME = ActionInfoLauncher.Instance.RipPath + "\\" + "SimplePop.exe";

                //----------------------
                // SimplePOP.exeパス
                //----------------------
                string SPOP_EXE_PATH = ActionInfoLauncher.Instance.RipPath;

                //----------------------
                // 起動引数編集をする
                //----------------------
                string EXE_ARG = createArg() + " " + NorreRa.Initialize.InitData.Instance.ModeAdvance;

                //----------------------
                // SimplePOP.exeを実行する
                //----------------------
                ret = AppExecute(POP_EXE_NAME, EXE_ARG, SPOP_EXE_PATH, false, true);
            }
            catch (EllerenException e)
            {
                // A failure anywhere above, including a license or resource error, ends here and
                // skips AppExecute.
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

            if (ret != NtComConst.NT_COMDLL_SUCCESS_OK)
            {
                return false;
            }
            else
            {
                return true;
            }

        }

        /// <summary>
        /// 起動引数作成
        /// </summary>
        /// <returns>起動引数</returns>
        private string createArg()
        {
            // 例外作成(作成程度時点は、正常系扱い)
            EllerenException inex = new EllerenException(i_className + "(processStart)");

            // 戻り値
            string EXE_ARG = "";
            // ログ出力
            try
            {
                // 開始ログ出力
                inex.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
                //-------------------
                // パラメータの準備
                //-------------------
                String strCodeKey_1 = "ExzuP4H09nhjTMYx+5H2zA==";
                String strCodeKey_2 = "dfVqvujtMDaiV92UMlxyiQ==";
                String strCodeKey_3 = "ZPVqHF9R13eoM5qpCwC9Sw==";

                String wrk1 = "";
                String wrk2 = "";
                String wrk3 = "";

                // Each constant goes through CodeString with CODE_FLG3_PARAM and is then parsed as
                // an integer. A result that is not an integer throws, is caught below, and leaves
                // the argument empty.
                NorreRa.Code.CodeCtrl.CodeString(false, NorreRa.ComConst.AbComConst.CODE_FLG3_PARAM, strCodeKey_1, out wrk1);
                NorreRa.Code.CodeCtrl.CodeString(false, NorreRa.ComConst.AbComConst.CODE_FLG3_PARAM, strCodeKey_2, out wrk2);
                NorreRa.Code.CodeCtrl.CodeString(false, NorreRa.ComConst.AbComConst.CODE_FLG3_PARAM, strCodeKey_3, out wrk3);

                // In every Mod call below, para1 is the modulus and para2 the exponent.
                int para1 = Convert.ToInt32(wrk1);
                int para2 = Convert.ToInt32(wrk2);
                int para3 = Convert.ToInt32(wrk3);

                // All seven values come from one UtcNow reading, so they agree with each other
                // even across a minute boundary and do not depend on the local time zone.
                DateTime dt = DateTime.UtcNow;
                int year = dt.Year;
                int month = dt.Month;
                int day = dt.Day;
                int hour = dt.Hour;
                int minute = dt.Minute;
                int second = dt.Second;

                // The year is zero-padded to four digits and split in two, so a year written abcd
                // gives ab and cd as separate values.
                String strYear = String.Format("{0:0000}", year);

                int youth = Convert.ToInt32(strYear.Substring(0, 2));
                int millen = Convert.ToInt32(strYear.Substring(2, 2));

                // Each time part is raised to para2 modulo para1; a part of 0 gives 0 whenever
                // para2 is positive.
                int code1 = this.Mod(youth, para2, para1);
                int code2 = this.Mod(millen, para2, para1);
                int code3 = this.Mod(month, para2, para1);
                int code4 = this.Mod(day, para2, para1);
                int code5 = this.Mod(hour, para2, para1);
                int code6 = this.Mod(minute, para2, para1);
                int code7 = this.Mod(second, para2, para1);

                // The seven values come in a fixed order: first two year digits, last two year
                // digits, month, day, hour, minute, second. An example of the form is
                // "-e:3,1,4,1,5,9,2".
                EXE_ARG = "-e:" + code1 + "," + code2 + "," + code3 + "," + code4 + "," + code5 + "," + code6 + "," + code7;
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

            // On failure this is still "", so processStart then passes only a leading space
            // followed by ModeAdvance.
            return EXE_ARG;
        }

        /// <summary>
        /// Computes N to the power P modulo M by P rounds of multiply-then-reduce; for example,
        /// N=2, P=3, M=5 gives 2, then 4, then 8 % 5 = 3. A P of 0 or less returns 1, and an M of 0
        /// throws DivideByZeroException.
        /// </summary>
        private int Mod(int N, int P, int M)
        {
            ulong calc = 1;

            for (int i = 0; i < P; i++)
            {
                // Reducing after every step keeps calc below M, so for non-negative int inputs the
                // product stays below M times N and fits in a ulong.
                calc *= (ulong)N;
                calc %= (ulong)M;

            }
            // The result is below M, so the cast back to int keeps its value.
            return (int)calc;
        }

    }
}

/*
 * Releases the license during uninstall by running one of two license tools, and does nothing when
 * the product is not licensed. In SimplePOP or CamLink2 uninstall mode it runs
 * AppUserRegistLicenseExe with the mode left as it is. Otherwise it switches ModeElleren to MPM
 * license mode and runs AppLicenseExe.
 */
using NorreRa.EllerenExcept;
using NorreRa.ComConst;
using NorreRa.Initialize;

namespace TelriVik.Launcher
{
    /// <summary>
    /// アプリケーション固有クラス
    /// MPMアプリ・ユーザ登録アプリのアンインストール用、認証解除実行クラス
    /// </summary>
    class AppUninstLicense : AbAppExecute
    {
        /// <summary>
        /// ライセンス認証チェック有無
        /// (true：認証チェックを行う。以外：認証チェックを行わない)
        /// </summary>
        private bool i_licenseCheck = true;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public AppUninstLicense()
        {
            i_className = "AppUninstLicense";
        }

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="pr_licenseCheck">ライセンス認証結果</param>
        public AppUninstLicense(bool pr_licenseCheck)
        {
            i_className = "AppUninstLicense";
            i_licenseCheck = pr_licenseCheck;
        }

        /// <summary>
        /// アプリケーションの初期化処理
        /// </summary>
        /// <returns>
        /// 常に true
        /// </returns>
        public override bool initializeApp()
        {

            // No setup is needed, so the launcher's initialization step always succeeds for this
            // action.
            return true;

        }

        /// <summary>
        /// アプリケーション固有の起動処理
        /// （アプリケーションを起動する）
        /// </summary>
        /// <returns>
        /// 成功時：true
        /// 失敗時：false
        /// </returns>
        public override bool processStart()
        {
            // 例外作成(作成程度時点は、正常系扱い)
            EllerenException inex = new EllerenException(i_className + "(processStart)");

            // ログ出力
            inex.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

            // Stays false when the product is not licensed, so an unlicensed uninstall reports
            // failure.
            bool ret = false;

            // ライセンスチェック
            NorreRa.License.Confirm.ConfirmLicense gl = new NorreRa.License.Confirm.ConfirmLicense();

            // 登録済ならば、処理実行
            if (gl.IsLicense())
            {
                // 製品稼働ライセンス確認要求
                if (InitData.Instance.ModeElleren == AbComConst.MODE_SIMPLEPOP_UNINST_LICENSE
                    || InitData.Instance.ModeElleren == AbComConst.MODE_CAMLINK2_UNINST_LICENSE)
                {
                    // ModeElleren keeps its uninstall value here, and AppUserRegistLicenseExe
                    // forwards any such mode to the tool unchanged.
                    AbAppExecute actionlisn = new AppUserRegistLicenseExe();

                    // 認証解除実行
                    ret = actionlisn.processStart();
                }
                else
                {
                    // 製品稼働ライセンス確認要求
                    InitData.Instance.ModeElleren = AbComConst.MODE_MPM_LICENSE;
                    AppLicenseExe actionlisn = new AppLicenseExe();

                    // 認証解除実行
                    ret = actionlisn.processStart();
                }
            }

            // ログ出力
            inex.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");

            // There is no try block, so an exception from the license check or from the tools
            // propagates to the caller, and the End log line is not written.
            return ret;
        }
    }
}

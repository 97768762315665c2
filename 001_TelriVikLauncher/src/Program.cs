/*
 * Entry point of the launcher: it sets up logging, runs a fixed sequence of initialization steps,
 * then creates the action object chosen by ActionLauncher and runs it. Each step must succeed
 * before the next one starts. Failures up to the argument step throw plain exceptions that end in
 * a message box; later ones throw the prepared EllerenException in dialog mode. The action's
 * initializeApp, processStart and ZenravikWebInfoExecute run in that order. processFinish runs in
 * the finally block whenever an action object was created.
 */
using System;
using NorreRa.EllerenExcept;
using NorreRa.Localize;
using NorreRa.Initialize;
using NorreRa.ComConst;
using NorreRa.ConsoleLog;
using System.Windows.Forms;

namespace TelriVik.Launcher
{
    internal class Program
    {
        /// <summary>
        /// LauncherMain処理
        /// </summary>
        /// <param name="args">起動引数</param>
        static void Main(string[] args)
        {
            AppInitializeLauncher appinit = null;
            ActionLauncher actionexe = null;
            // Declared outside the try block so the finally block can still call processFinish
            // after a failure.
            AbAppExecute appexe = null;
            ConsoleSetting csl = null;

            // 例外作成(作成程度時点は、正常系扱い)
            EllerenException inex = new EllerenException(System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                                       + "("
                                       + System.Reflection.MethodBase.GetCurrentMethod().Name
                                       + ")");

            try
            {
                // 標準出力、エラー出力
                csl = new ConsoleSetting();

                // ログファイルの設定を行う
                if (!csl.SetLogFile(AbComConst.NT_LOG_ST_LANC))
                {
                    // The log file could not be set up, so the error goes out as a plain exception
                    // and ends in the message box catch.
                    string msg = ((AbStrLocalizer)PropLocalize.propMessage).getString("WCOM:001");
                    throw new Exception(msg);
                }

                // 環境情報のダミーアプリケーションクラス生成
                appinit = new AppInitializeLauncher();

                // アプリケーション名称を、環境情報のダミーアプリケーションクラスに設定
                appinit.setModuleName();

                // デフォルトのログクラスを、環境情報のダミーアプリケーションクラスに設定
                InitData.Instance.LogOutInstance = appinit;

                // 引数初期処理
                if (!appinit.ArgNativeInitilize(AbComConst.NT_LOG_ST_LANC, args))
                {
                    // Argument errors also use a plain exception, so the message box catch shows
                    // them.
                    string msg = String.Format(((AbStrLocalizer)PropLocalize.propMessage).getString("ECOM:001"), "Module Info01");

                    throw new Exception(msg);
                }

                // ログ出力
                inex.NtLogOut(NtComConst.NT_LOG_LV_MIDF, "*** Launcher exe start. ***");

                // クライアント情報 初期化処理
                if (!appinit.InitilizeClientApp())
                {
                    string msg = String.Format(((AbStrLocalizer)PropLocalize.propMessage).getString("ECOM:001"), "Module Info02");

                    // From here on, failures go through inex with OUT_MODE_ERRDIALG, and the
                    // EllerenException catch outputs them with NtOutwithMode; the localized
                    // ECOM:001 text receives the name of the failed step.
                    inex.SetParameter(EllerenException.OUT_MODE_ERRDIALG, msg);
                    throw inex;
                }
                // リソース初期化
                if (!appinit.ResourceInitiallize())
                {
                    string msg = String.Format(((AbStrLocalizer)PropLocalize.propMessage).getString("ECOM:001"), "Resource Info");

                    inex.SetParameter(EllerenException.OUT_MODE_ERRDIALG, msg);
                    throw inex;
                }

                // レジストリ情報 初期化処理
                if (!appinit.RegistryInitialize())
                {
                    string msg = String.Format(((AbStrLocalizer)PropLocalize.propMessage).getString("ECOM:001"), "Registry Info");

                    inex.SetParameter(EllerenException.OUT_MODE_ERRDIALG, msg);
                    throw inex;
                }

                // インストールフォルダ情報 初期化処理
                if (!appinit.setupInstallFolderPath())
                {
                    string msg = String.Format(((AbStrLocalizer)PropLocalize.propMessage).getString("ECOM:001"), "Install Info");

                    inex.SetParameter(EllerenException.OUT_MODE_ERRDIALG, msg);
                    throw inex;
                }

                // アクション管理クラス 生成
                actionexe = new ActionLauncher();
                // アクション処理用フラグ判定、実行クラス生成
                appexe = actionexe.createAppliMode();
                // A null action object counts as a failure to create the application and stops the
                // launcher.
                if (appexe == null)
                {
                    string msg = String.Format(((AbStrLocalizer)PropLocalize.propMessage).getString("ECOM:001"), "Application Create");

                    inex.SetParameter(EllerenException.OUT_MODE_ERRDIALG, msg);
                    throw inex;
                }

                // アクション処理の初期化
                if (!appexe.initializeApp())
                {
                    // The action's own initialization must succeed; the MPM and SimplePOP
                    // launchers, for example, query the license there. A false result stops the
                    // launcher before processStart.
                    string msg = String.Format(((AbStrLocalizer)PropLocalize.propMessage).getString("ECOM:001"), "Application Init");

                    inex.SetParameter(EllerenException.OUT_MODE_ERRDIALG, msg);
                    throw inex;
                }

                // アクション起動
                appexe.processStart();

                // ZENRAVIKWebInfo起動
                appexe.ZenravikWebInfoExecute();

                // ログ出力
                inex.NtLogOut(NtComConst.NT_LOG_LV_MIDF, "*** Launcher exe end. ***");
            }
            catch (EllerenException e)
            {
                // ログ出力 ＆ ダイアログ出力
                e.NtOutwithMode();
            }
            catch (Exception e)
            {
                //インストーラから起動したとき等、stderrが捕まらない時ダイアログ表示する
                MessageBox.Show(e.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
            finally
            {
                // アクション処理のアプリケーション固有の起動処理
                if (appexe != null)
                {
                    // processFinish runs for every created action, whether or not processStart or
                    // the web info step succeeded; the result of processStart is not checked
                    // above.
                    appexe.processFinish();
                }
                // Waits one second before Main returns, on every path.
                System.Threading.Thread.Sleep(1000);
            }
        }
    }
}

/*
 * Base class for a client application's startup and shutdown. A derived class supplies the module
 * name, and then ArgNativeInitilize parses the command-line switches into the shared InitData
 * singleton. It also points the parameter and locale helpers at the registry key given by -w,
 * starts the log DLL, reads the log level and starts the common DLL. InitilizeClientApp then loads
 * proxy settings, fills a missing product-info path, loads resource definitions, aligns the stored
 * locale IDs with the OS UI language and calls the derived setupAppEtcData hook. FinalizeClientApp
 * shuts both DLLs down. Throughout, InitData.Instance.AcsHKLM decides whether settings come from
 * the -w registry key or from the folder above the executable's folder, and the -nlm switch is
 * what clears it here.
 */
namespace NorreRa.Initialize
{
    using System;
    using System.Text;
    using System.Windows.Forms;
    using System.Reflection;
    using System.IO;
    using System.Security.Principal;
    using System.Globalization;
    
    using NorreRa.ComConst;
    using NorreRa.NtComDll;
    using NorreRa.NtLogDll;
    using NorreRa.Code;
    using NorreRa.RegFile;
    using NorreRa.Env.Locale;
    using NorreRa.Properties.Resource;
    using NorreRa.EllerenExcept;
    using NorreRa.Login;
    using NorreRa.XmlParam;
    using NorreRa.XmlParam.EllerenProxy;
    using NorreRa.Localize;


    public abstract class AbAppInitialize
    {
        #region プロパティ
        private string i_className = "AbAppInitialize";     //自クラス名
        /// <summary>
        /// Threshold used by NtLogOut: a message whose level number is above it is dropped. It
        /// stays 1 until ArgNativeInitilize replaces it with the configured level.
        /// </summary>
        protected int i_logLevel = 1;                       //ログレベル
        /// <summary>
        /// Passed as an IntPtr to every log DLL call made by this class. It is set from the
        /// logStringID argument of ArgNativeInitilize.
        /// </summary>
        protected int i_logStringID;                        //ログ出力文字列No
        /// <summary>
        /// Module name handed to GetLogLevel. Nothing in this class calls setModuleName, so it
        /// stays empty unless the derived class sets it before ArgNativeInitilize runs.
        /// </summary>
        protected string i_ModuleName = "";                 //モジュール名
        #endregion

        #region メソッド
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public AbAppInitialize()
        {
            //Privilege属性を追加（GetAccessController → CustomizeThread 修正)
            System.AppDomain.CurrentDomain.SetPrincipalPolicy(PrincipalPolicy.WindowsPrincipal);
        }

        //モジュール名定義メソッド
        public abstract void setModuleName();

        /// <summary>
        /// アプリ終了処理
        /// </summary>
        public virtual void FinalizeClientApp()
        { 
            // Here the EllerenException object is used only to write one level-1 log line tagged
            // with this class and method name.
            EllerenException ex = new EllerenException(i_className + "(FinalizeClientApp)");

            ex.NtLogOut(1, "Start--->,End <---");

            // The common DLL is shut down before the log DLL, the reverse of the order in which
            // ArgNativeInitilize starts them.
            NtComDllCtrl.NtWebClientCom_Finalize();
            NtLogDllCtrl.NtWebClientLog_Finalize();
        }

        /// <summary>
        /// Command引数解析処理(派生先クラスで引数増減可)
        /// </summary>
        /// <param name="argMsg">コマンド実行時引数配列</param>
        /// <returns>成功:null, 失敗：エラーメッセージ</returns>
        protected virtual string analyzeCommandArg(string[] argMsg)
        {
            string[] parameter;
            // Each argument is split at its first colon only, so a value may itself contain
            // colons: "-pi:C:\Data" yields "-pi" and "C:\Data".
            string[] Separator = { ":" };
            string sErrorMgs = null;
            try
            {
                // This array is replaced by the one Split returns on each pass.
                parameter = new string[2];

                for (int i = 0; i < argMsg.Length; i++)
                {
                    parameter = argMsg[i].Split(Separator, 2, StringSplitOptions.RemoveEmptyEntries);
                    // A switch that needs a value but has none, such as "-b" alone, makes
                    // parameter[1] throw IndexOutOfRangeException. An empty argument gives an
                    // empty array, so parameter[0] throws. Either way the catch below returns the
                    // message, and switches after that argument are not read, while earlier ones
                    // stay stored.
                    switch (parameter[0])
                    {
                        //起動時パラメータ-バッチファイルパス
                        case "-b":
                            // Quote characters around the batch path are removed before it is
                            // stored.
                            InitData.Instance.ArgBat = parameter[1].Replace("\"", "");
                            break;

                        // 起動時パラメータ-RIPかどうかの判定用レジストリキー名
                        case "-r":
                            InitData.Instance.RegRLP = parameter[1];
                            break;

                        // Galtenex Workshop種別
                        case "-m":
                            InitData.Instance.ModeElleren = parameter[1];
                            break;

                        // 起動時パラメータ-web認識キー名
                        case "-w":
                            InitData.Instance.RegWeb = parameter[1];
                            break;

                        // 起動時パラメータ-製品Info格納パス
                        case "-pi":
                            InitData.Instance.ProductsInfoDirPath = parameter[1];
                            break;

                        // Admin権限情報取得不可指示
                        // 情報ディレクトリは起動パラメータで取得するので
                        // Armin権限情報は取得しない
                        case "-nlm":
                            // -nlm takes no value. It sends every later registry-or-folder choice
                            // in this class down the folder-based path.
                            InitData.Instance.AcsHKLM = false;
                            break;

                        // Advance画面起動オプション
                        case "-ad":
                            // -ad takes no value either and stores the switch text itself.
                            InitData.Instance.ModeAdvance = "-ad";
                            break;

                        // appsetting-path
                        case "-i":
                            InitData.Instance.AppSettingPath = parameter[1];
                            break;

                        // Unknown switches are ignored, and a switch given twice keeps its last
                        // value.
                        default:
                            break;
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors are returned, not thrown; null tells ArgNativeInitilize that every
                // argument was handled.
                sErrorMgs = ex.Message;
            }
            return sErrorMgs;
        }

        /// <summary>
        /// Native用の初期化処理(派生先クラスで引数増減可)
        /// </summary>
        /// <param name="logStringID">ログ用文字列ID</param>
        /// <param name="arg">起動パラメータリスト</param>
        /// <returns>成功:true, 失敗:false</returns>
        public virtual bool ArgNativeInitilize(int logStringID, string[] arg)
        {
            bool bRet = false;
            string sRet = null;
            string sLogPath = null;
            string strMessage = null; 
            int iType = 1;
            // Type codes sent to NtWebClientLog_Initialize together with sLogPath: 0 when sLogPath
            // is a folder path, 1 when it is the registry key name.
            const int INI_REALPATH = 0;
            const int INI_REGISTRY = 1;

            try
            {
                // ログID格納
                i_logStringID = logStringID;

                // 起動時引数取得処理
                sRet = analyzeCommandArg(arg);
                // A parse failure aborts the rest of the setup and reaches the message box in the
                // catch block.
                if (sRet != null)
                {
                    strMessage = string.Format("Error : Analyze command argument({0})", sRet);
                    throw new Exception(strMessage);
                }
                
                // プロパティアクセスメソッド用のレジストリキーをセット
                InitData.Instance.XmlParmIOInstance.setRegKey(InitData.Instance.RegWeb);   //RX.NETレジストリ

                // 現地化プロパティ--プロパティアクセスメソッド用のレジストリキーをセット
                LocaleID.getInstance.propRegKey = InitData.Instance.RegWeb;   //RX.NETレジストリ

                // With HKLM access the log DLL gets the -w registry key. Otherwise it gets the
                // parent of the executable's folder: an assembly in ...\App\Bin gives ...\App.
                if (InitData.Instance.AcsHKLM)
                {
                    sLogPath = InitData.Instance.RegWeb;   //RX.NETレジストリ
                    iType = INI_REGISTRY;
                }
                else
                {
                    sLogPath = System.Reflection.Assembly.GetExecutingAssembly().Location;
                    sLogPath = Path.GetDirectoryName(sLogPath);
                    sLogPath = Directory.GetParent(sLogPath).ToString();    // MiTPフォルダへのパス
                    iType = INI_REALPATH;
                }

                // If the log DLL fails to start, the log level is not read and the common DLL is
                // not started.
                if (!NtLogDllCtrl.NtWebClientLog_Initialize(sLogPath, iType))      // MiTPログDLL初期化
                {
                    sRet = "Initialize error(NtWebClientLog)";
                    throw new Exception(sRet);
                }

                //ログレベル取得 処理内部で値格納 ・・・NtLogDllCtrl.NtWebClientLog_Initializeと入れ替え
                i_logLevel = NtComDllCtrl.GetLogLevel(i_ModuleName);

                //ドキュメントフォルダパス取得 処理内部で値格納
                NtComDllCtrl.NtWebClientCom_Initialize(InitData.Instance.RegWeb);

                // True only when parsing and both DLL starts succeeded. On failure the InitData
                // values already set by the parser stay in place.
                bRet = true;

            }
            catch (Exception ex)
            {
                // The log DLL may not be running when these errors occur, so they go to a plain
                // warning box instead of the log helpers.
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }

            return bRet;
        }


        /// <summary>
        /// クライアント初期化(派生先クラスで初期化可能)
        /// </summary>
        /// <returns>成功:true, 失敗:false</returns>
        public virtual bool InitilizeClientApp()
        {
            bool bRet = false;

            RegFileAccess xRegAccess = null;

            // This one object writes the Start/End log lines and is also the exception thrown on
            // failure, which lands in the EllerenException handler below.
            EllerenException ex = new EllerenException(i_className + "(InitilizeClientApp)");

            try
            {
                ex.NtLogOut(1, "Start--->");

                // proxyサーバー情報取得・・・MiTPと同一情報
                if (!getProxyServerInfo())
                {

                    // The same object is configured and thrown; the EllerenException catch below
                    // reports it through NtOutwithMode.
                    ex.SetParameter(EllerenException.OUT_MODE_ERROUT, "Initialize error(ProxyServer)");
                    throw ex;
                }

                // Without HKLM access and with no -pi switch, the product-info path is looked up
                // through RegFileAccess.GetRegFileName using REG_KEY_ROOT and ArgRegRLP. This is a
                // different InitData value from RegRLP, which -r sets.
                if ((!InitData.Instance.AcsHKLM) && (InitData.Instance.ProductsInfoDirPath == null))
                {
                    xRegAccess = new RegFileAccess();
                    String strProdKey = "";
                    strProdKey = xRegAccess.GetRegFileName(AbComConst.REG_KEY_ROOT, InitData.Instance.ArgRegRLP);

                    // 引数で渡ってこなかった情報パスをレジストリから取得した情報で設定
                    InitData.Instance.ProductsInfoDirPath = strProdKey;
                }

                //リソース定義に対してファイルから値を格納する
                setupResourceData();

                //RLP5.1との整合性維持
                string cult = CultureInfo.CurrentUICulture.Name;                        //使用中言語情報取得(手続処理用)
                // Both names come from the UI culture: on ja-JP, cult is "ja-JP" and shortlang is
                // "ja".
                string shortlang = CultureInfo.CurrentUICulture.TwoLetterISOLanguageName;	//2バイト文字のみを取得
                string sLang = null;
                string stwolang = null;
                //propCopyCatに格納されているいずれか(RipPrn技能を使用)の方にOSに依存したロケール言語情報が無いならば
                CodeCtrl.CodeString(false, AbComConst.CODE_FLG3_PARAM, PropResource.propCopyCat.propLocaleID, out sLang);
                // sLang is the CopyCat locale ID decoded by CodeString(false, ...). If it is not
                // "FFFF" and differs from the OS two-letter code, both the CopyCat and RipPrn IDs
                // are replaced. For example, a stored "en" on ja-JP enters this branch, and a
                // stored "FFFF" does not.
                if (sLang != "FFFF" && sLang != shortlang)
                {
                    string stest = LocaleID.getInstance.ConvertRocaleID(LocaleID.programList.License);      //使用中OSのロケール言語情報をString型で取得
                    // CodeString with true encodes the OS locale string into the stored form, the
                    // reverse of the false call above.
                    CodeCtrl.CodeString(true, AbComConst.CODE_FLG3_PARAM, stest, out stwolang);            //string型のロケール言語情報を数値のみにコード変換する
                    PropResource.propCopyCat.propLocaleID = stwolang;                                      //ロケールリソースクラスに格納
                    PropResource.propRipPrn.propLocaleID = stwolang;                                       //ロケールリソースクラスに格納
                }
                // This condition excludes the first one. A stored language that matches the
                // two-letter code but not the full name, such as "ja" against "ja-JP", also gets
                // both IDs replaced.
                if (sLang == shortlang && sLang != cult)
                {//さらに、ロケールファイルと制御プログラムで言語が異なるならば
                    string stest = LocaleID.getInstance.ConvertRocaleID(LocaleID.programList.License);      //使用中OSのロケール言語情報をString型で取得
                    CodeCtrl.CodeString(true, AbComConst.CODE_FLG3_PARAM, stest, out stwolang);            //string型のロケール言語情報を数値のみにコード変換する
                    PropResource.propCopyCat.propLocaleID = stwolang;                                      //ロケールリソースクラスに格納
                    PropResource.propRipPrn.propLocaleID = stwolang;                                       //ロケールリソースクラスに格納
                }

                // アプリケーション付帯データ設定処理
                if (!setupAppEtcData())
                {
                    // The default setupAppEtcData always returns true. An override returning false
                    // fails the whole initialization.
                    ex.SetParameter(EllerenException.OUT_MODE_ERROUT, "Initialize error(setupAppEtcData)");
                    throw ex;
                }

                // Reached only if nothing threw here. setupResourceData handles its own errors and
                // returns nothing, so its failures do not stop this method.
                bRet = true;
            }
            catch (EllerenException ex_elleren) 
            {
                ex_elleren.NtOutwithMode();
            }
            catch (Exception ex_etc) 
            {
                // Any other error is copied into this method's exception object and shown in an
                // error dialog.
                ex.SetParameter(ex_etc.Message);
                ex.NtErrOutWithDialog();
            }
            finally
            {
                // The End line is logged on success and on failure alike.
                ex.NtLogOut(1, "End <---");
            }

            return bRet;
        }

        /// <summary>
        /// プロキシサーバ情報を取得する(派生先クラスで変更可)
        /// </summary>
        /// <returns>成功:true, 失敗:false</returns>
        protected virtual bool getProxyServerInfo()
        {
            bool bRet = false;

            XmlParamProxy prop = null;

            int ret = AbComConst.RET_XMLPM_ERROR;
            // Passed by ref to LoadXmlParam; its value after the call is not used here.
            int xRetryCount = 0;

            AbXmlParam baseParam = null; 

            EllerenException ex = new EllerenException(i_className + "(getProxyServerInfo)");

            try
            {
                ex.NtLogOut(1, "Start--->");

                // This is the shared InitData proxy object, so the values loaded here are the ones
                // later code reads.
                prop = InitData.Instance.ParamProxyInstance;


                // HKLM取得可状態によって処理分岐
                if (InitData.Instance.AcsHKLM)
                {
                    //Webクライアント本体のレジストリに設定
                    if (!prop.Init(InitData.Instance.RegWeb, true))
                    {
                        ex.SetParameter(EllerenException.OUT_MODE_ERROUT, "error");
                        throw ex;
                    }
                }
                else
                {
                    // Without HKLM access, the proxy object is initialised from the folder above
                    // the executable's folder instead of the -w key. The second Init argument
                    // tells the two cases apart.
                    String strPath = System.Reflection.Assembly.GetExecutingAssembly().Location;
                    strPath = Path.GetDirectoryName(strPath);
                    strPath = Directory.GetParent(strPath).ToString();    // MiTPフォルダへのパス
                    if (!prop.Init(strPath, false))
                    {
                        ex.SetParameter(EllerenException.OUT_MODE_ERROUT, "error");
                        throw ex;
                    }
                }

                baseParam = prop;
                // LoadXmlParam takes the base type by ref, so the proxy object is passed through
                // the AbXmlParam variable baseParam.
                ret = InitData.Instance.XmlParmIOInstance.LoadXmlParam(ref baseParam, ref xRetryCount, true);
                if (ret == AbComConst.RET_XMLPM_ERROR)
                {
                    ex.SetParameter(EllerenException.OUT_MODE_ERROUT, "error");
                    throw ex;
                }

                // RET_XMLPM_NOTFILE means no settings file was found. The values then held by the
                // object are saved to create one. Any result other than the error code and this
                // one counts as success.
                if (ret == AbComConst.RET_XMLPM_NOTFILE)
                {
                    if (InitData.Instance.XmlParmIOInstance.SaveXmlParam(baseParam, true) == AbComConst.RET_XMLPM_ERROR)
                    {
                        ex.SetParameter(EllerenException.OUT_MODE_ERROUT, "error");
                        throw ex;
                    }
                }

                bRet = true;
            }
            catch (EllerenException ex_elleren) 
            {
                ex_elleren.NtOutwithMode();
            }
            catch (Exception ex_etc) 
            {
                ex.SetParameter(ex_etc.Message);
                ex.NtErrOutWithDialog();
            }
            finally
            {
            ex.NtLogOut(1, "End <---");
            }
            return bRet;
        }

        /// <summary>
        /// Rebuilds the CopyCat resource from Windows ini data when PropResourceIO.CheckWinInfo is
        /// true and either EllerenEnv_RL01.ini is absent or t_wi_f is also present. It then deletes
        /// t_wi_f and rewrites the profile-search registry value. It returns true unless something
        /// threw.
        /// </summary>
        protected bool ToRLP5Ver230()
        {
            string strpath, iofilepath;
            bool flg= false, bRet =false;
            

            EllerenException ex = new EllerenException(i_className + "(ToRLP5Ver230)");
            try
            {
                strpath = string.Format("{0}\\EllerenEnv_RL01.ini", InitData.Instance.GaltenexProductsPath);
                iofilepath = string.Format("{0}\\t_wi_f", InitData.Instance.GaltenexProductsPath);

                PropResourceIO prop = new PropResourceIO();
                if (prop.CheckWinInfo())
                {
                    if (File.Exists(strpath))
                    {
                        // Resulting cases: ini missing means rebuild; ini and t_wi_f both present
                        // means rebuild; ini present without t_wi_f means skip.
                        if (File.Exists(iofilepath)) { flg = true; }
                    }
                    else { flg = true; }

                    if (flg){
                        prop.SetupPropCopyCatinWinIni();
                        prop.SavePropCopyCat();
                    }
                }
                // t_wi_f is removed whether or not the rebuild ran, including when CheckWinInfo
                // returned false.
                if (File.Exists(iofilepath))
                {
                    File.Delete(iofilepath);
                }

                StringBuilder strKeyVal = new StringBuilder(AbComConst.REG_MAX_KEY_SIZE);
                RegFileAccess xRegAccess = new RegFileAccess();
                // The profile-search value under the -w key is read from HKLM through the common
                // DLL. Only when that read returns NT_SUCCESS is it written back through
                // RegFileAccess.SetSzEntry, with RLP_ADMIN_CHECK_USERS as the first argument.
                if (NtComDllCtrl.GetSzEntry(AbComConst.REG_LOCAL_MACHINE, InitData.Instance.RegWeb,
                                                AbComConst.REG_KEY_PROFILE_SEARCH, strKeyVal) == AbComConst.NT_SUCCESS)
                {
                    xRegAccess.SetSzEntry(AbComConst.RLP_ADMIN_CHECK_USERS, AbComConst.REG_LOCAL_MACHINE, InitData.Instance.RegWeb, AbComConst.REG_KEY_PROFILE_SEARCH, strKeyVal.ToString());
                }

                bRet = true;
            }
            catch (EllerenException ex_elleren)
            {
                ex_elleren.NtOutwithMode();
            }
            catch (Exception ex_etc)
            {
                ex.SetParameter(ex_etc.Message);
                ex.NtErrOutWithDialog();
            }
            finally
            {
                ex.NtLogOut(1, "End <---");
            }

            return bRet;
        }



        /// <summary>
        /// リソース定義に対してファイルから値を格納する(派生先クラスで変更可)
        /// </summary>
        protected virtual void setupResourceData()
        {
            EllerenException ex = new EllerenException(i_className + "(setupResourceData)");

            try
            {
                // CopyCat definitions are keyed by the -m value, and the RipPrn and RipCut
                // definitions by the -r value. An exception in one loader skips the loaders after
                // it.
                PropResourceIO xPropResIO = new PropResourceIO();
                xPropResIO.SetupPropCopyCat(InitData.Instance.ModeElleren);           //CopyCat用リソース定義の値取得
                xPropResIO.SetupPropRipPrn(InitData.Instance.RegRLP);              //RipPrn用リソース定義の値取得
                xPropResIO.SetupPropRipCut(InitData.Instance.RegRLP);              //RipCut用リソース定義の値取得
            }
            catch (EllerenException ex_elleren) 
            {
                ex_elleren.NtOutwithMode();
            }
            catch (Exception ex_etc) 
            {
                ex.SetParameter(ex_etc.Message);
                ex.NtErrOutWithDialog();
            }
            finally
            {
                ex.NtLogOut(1, "End <---");
            }
        }

        /// <summary>
        /// アプリケーションに対するリソース以外の初期条件等を取得する(派生先クラスで変更可)
        /// </summary>
        /// <returns>成功:true, 失敗:false</returns>
        protected virtual bool setupAppEtcData()
        {
            return true;
        }

        #endregion

        #region ログ出力メソッド郡
        /// <summary>
        /// ログ出力処理
        /// </summary>
        /// <param name="logLevelNumber">ログレベルNo</param>
        /// <param name="message">出力メッセージ</param>
        /// <param name="MethodName">メソッド名</param>
        public void NtLogOut(int logLevelNumber, String message, String MethodName)
        {
            // Example: with i_logLevel 2, levels 1 and 2 are written and level 3 is dropped. The
            // line number argument is always 0.
            if (logLevelNumber <= i_logLevel)
            {
                NtLogDllCtrl.WebClientMsgLogW(
                        logLevelNumber,                                     //ログレベル
                        message,                                            //文字列
                        MethodName,                                         //処理名
                        0,                                                  //LINE.No
                        new IntPtr(this.i_logStringID));                    //サーバー初期化処理で取得しているプロパティ値(デフォルト120)を格納する
            }
        }

        /// <summary>
        /// ログ出力エラー処理
        /// </summary>
        /// <param name="message">出力メッセージ</param>
        /// <param name="MethodName">メソッド名</param>
        public void NtErrOut(String message, String MethodName)
        {
            // Error output is not filtered by i_logLevel. Both dialog variants below make this
            // same call before showing their box.
            NtLogDllCtrl.WebClientMsgErrW(
                 0,
                 0,
                message,            //文字列
                MethodName,                                                             //処理名
                0,                                                                      //LINE.No
                new IntPtr(this.i_logStringID));                                        //処理No
        }

        /// <summary>
        /// ログ出力エラー・ダイアログ処理
        /// </summary>
        /// <param name="message">出力メッセージ</param>
        /// <param name="MethodName">メソッド名</param>
        /// <param name="buttons">ダイアログボタン種別</param>
        /// <param name="defaultButton">ダイアログデフォルトボタン</param>
        /// <returns>ダイアログ戻り値</returns>
        public DialogResult NtErrOutWithDialog(String message, String MethodName, MessageBoxButtons buttons, MessageBoxDefaultButton defaultButton)
        {
            NtLogDllCtrl.WebClientMsgErrW(
                 0,
                 0,
                message,            //文字列
                MethodName,                                                             //処理名
                0,                                                                      //LINE.No
                new IntPtr(this.i_logStringID));                                        //処理No
            // The error is written to the log before the modal box opens, so the log entry does
            // not wait for the user's answer.
            string caption = PropLocalize.propLiteral.getString("CaptionError");        //Caption取得
            DialogResult rt = MessageBox.Show(message, caption, buttons, MessageBoxIcon.Error, defaultButton);

            return rt;
        }

        /// <summary>
        /// ログ出力警告・ダイアログ処理
        /// </summary>
        /// <param name="message">出力メッセージ</param>
        /// <param name="MethodName">メソッド名</param>
        /// <param name="buttons">ダイアログボタン種別</param>
        /// <param name="defaultButton">ダイアログデフォルトボタン</param>
        /// <returns>ダイアログ戻り値</returns>
        public DialogResult NtWarnOutWithDialog(String message, String MethodName, MessageBoxButtons buttons, MessageBoxDefaultButton defaultButton)
        {
            NtLogDllCtrl.WebClientMsgErrW(
                 0,
                 0,
                message,            //文字列
                MethodName,                                                             //処理名
                0,                                                                      //LINE.No
                new IntPtr(this.i_logStringID));                                        //処理No
            // The warning variant logs through the same error entry point; only the caption key
            // and the icon differ from NtErrOutWithDialog.
            string caption = PropLocalize.propLiteral.getString("CaptionWarn");         //Caption取得
            DialogResult rt = MessageBox.Show(message, caption, buttons, MessageBoxIcon.Warning, defaultButton);

            return rt;
        }
        #endregion
    }
}

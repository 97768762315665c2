/*
 * Process-wide holder for the parsed launch arguments and the shared helper objects, reached
 * through the lazily created Instance. The argument parser (AbAppInitialize.ArgNativeInitilize in
 * the tests) fills the plain properties. The RegRLP and RegWeb setters keep both the raw key name
 * and the full key path under REG_KEY_ROOT. The products folder, proxy parameters and XML
 * parameter I/O are each resolved or built on first read and then cached for the rest of the
 * process. Anything one caller sets is seen by every later caller.
 */
namespace NorreRa.Initialize
{
    using System;
    using System.IO;
    using NorreRa.ComConst;
    using NorreRa.XmlParam;
    using NorreRa.XmlParam.EllerenProxy;

    /// <summary>
    /// 起動時データ(起動引数・共通インスタンス)保持クラス
    /// </summary>
    public class InitData
    {
        /// <summary>
        /// This is created on first access to Instance and never reset, so state persists across
        /// all users in the process; the tests rely on this.
        /// </summary>
        private static InitData i_instance;

        private string i_regRLP;
        private string i_regWeb;
        private string i_galtenexProductsPath;
        private XmlParamIO i_xmlParmIO;
        private XmlParamProxy i_paramProxy;

        private InitData()
        {
            // HKLM access is allowed unless an argument turns it off; in the tests, "-nlm" leaves
            // AcsHKLM false.
            AcsHKLM = true;
        }

        /// <summary>
        /// インスタンス取得
        /// </summary>
        public static InitData Instance
        {
            get
            {
                if (i_instance == null)
                {
                    i_instance = new InitData();
                }
                return i_instance;
            }
        }

        /// <summary>起動モード(-m)</summary>
        public string ModeElleren { get; set; }

        /// <summary>バッチファイルパス(-b)</summary>
        public string ArgBat { get; set; }

        /// <summary>製品Info格納パス(-pi)</summary>
        public string ProductsInfoDirPath { get; set; }

        /// <summary>appsettingパス(-i)</summary>
        public string AppSettingPath { get; set; }

        /// <summary>Advance画面起動オプション(-ad)</summary>
        public string ModeAdvance { get; set; }

        /// <summary>HKLMアクセス可否(-nlm指定時false)</summary>
        public bool AcsHKLM { get; set; }

        /// <summary>RIP判定用レジストリキー(-r)：設定値はキー名、取得値はルートからのキー</summary>
        public string RegRLP
        {
            get { return i_regRLP; }
            set
            {
                // Both forms are kept. Setting "RipKey" gives ArgRegRLP == "RipKey" and RegRLP ==
                // REG_KEY_ROOT + "RipKey". A null value clears both, and an empty string makes
                // RegRLP the bare root.
                ArgRegRLP = value;
                i_regRLP = (value == null) ? null : AbComConst.REG_KEY_ROOT + value;
            }
        }

        /// <summary>web認識レジストリキー(-w)：設定値はキー名、取得値はルートからのキー</summary>
        public string RegWeb
        {
            get { return i_regWeb; }
            set
            {
                // This behaves the same way as RegRLP: the raw name goes to ArgRegWeb and the
                // prefixed path to RegWeb, with null clearing both.
                ArgRegWeb = value;
                i_regWeb = (value == null) ? null : AbComConst.REG_KEY_ROOT + value;
            }
        }

        /// <summary>起動引数のRIPキー名(-r)</summary>
        public string ArgRegRLP { get; private set; }

        /// <summary>起動引数のwebキー名(-w)</summary>
        public string ArgRegWeb { get; private set; }

        /// <summary>
        /// 製品情報フォルダ(レジストリの代わりにファイルで情報を持つ場所)
        /// 環境変数 NORRERA_PRODUCTS_DIR があればそのフォルダ
        /// </summary>
        public string GaltenexProductsPath
        {
            get
            {
                // The environment variable is read only while the cached value is null. A later
                // change to the variable has no effect once a path is cached, and an empty
                // variable counts as unset. Assigning null through the setter makes the next read
                // resolve the path again.
                if (i_galtenexProductsPath == null)
                {
                    i_galtenexProductsPath = Environment.GetEnvironmentVariable("NORRERA_PRODUCTS_DIR");
                    if (String.IsNullOrEmpty(i_galtenexProductsPath))
                    {
                        i_galtenexProductsPath = Path.Combine(
                            Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Galtenex");
                    }
                }
                return i_galtenexProductsPath;
            }
            set { i_galtenexProductsPath = value; }
        }

        /// <summary>ログ出力インスタンス</summary>
        public AbAppInitialize LogOutInstance { get; set; }

        /// <summary>プロキシ情報</summary>
        public XmlParamProxy ParamProxyInstance
        {
            get
            {
                // Built on first read; there is no setter, so every caller shares this one proxy
                // object.
                if (i_paramProxy == null)
                {
                    i_paramProxy = new XmlParamProxy();
                }
                return i_paramProxy;
            }
        }

        /// <summary>XMLパラメータ入出力</summary>
        public XmlParamIO XmlParmIOInstance
        {
            get
            {
                if (i_xmlParmIO == null)
                {
                    // Created with a null argument. In the tests its getRegkey() returns the
                    // current RegWeb value.
                    i_xmlParmIO = new XmlParamIO(null);
                }
                return i_xmlParmIO;
            }
        }
    }
}

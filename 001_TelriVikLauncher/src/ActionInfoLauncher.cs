/*
 * Keeps the launcher's shared run state in one process-wide instance and turns settings into
 * argument fragments for child programs. Each fragment is a format string in the launcher's own
 * "-x:value" form. Path-like values are wrapped in double quotes, and every fragment ends in a
 * space, so callers can join fragments by plain concatenation. The fragment methods read either
 * their argument or the matching value on InitData.Instance, so InitData must be filled before
 * they are called. AppExecRC defines one result code, 1, which counts as success even for a start
 * whose end is not waited for.
 */
using System;

using NorreRa.Initialize;

namespace TelriVik.Launcher
{
    /// <summary>
    /// 起動モジュールの戻り値
    /// </summary>
    public enum AppExecRC
    {
        /// <summary>正常終了(終了を待たない起動も含む)</summary>
        EXEC_END_SUCC = 1
    }

    /// <summary>
    /// Launcherの動作情報(シングルトン)
    /// 子プログラムへの起動引数は、Launcher自身の引数と同じ「-x:値」の形で組み立てる。
    /// </summary>
    public sealed class ActionInfoLauncher
    {
        #region 定数
        /// <summary>RIP認識レジストリキー</summary>
        public const string ARG_REG_RIP = "-r:{0} ";
        /// <summary>Web認識レジストリキー</summary>
        public const string ARG_REG_WEB = "-w:{0} ";
        /// <summary>起動モード</summary>
        public const string ARG_ELLEREN_MODE = "-m:{0} ";
        /// <summary>起動バッチ</summary>
        public const string ARG_BAT = "-b:\"{0}\" ";
        /// <summary>製品Info格納パス</summary>
        public const string ARG_PRODUCTINFO = "-pi:\"{0}\" ";
        /// <summary>HKLMアクセスなし</summary>
        public const string ARG_NOTACSHKLM = "-nlm ";
        /// <summary>設定ファイルパス</summary>
        public const string ARG_APPSETTINGPATH = "-i:\"{0}\" ";
        /// <summary>画面非表示</summary>
        public const string ARG_HIDE = "-h ";
        /// <summary>全件対象</summary>
        public const string ARG_ALL = "-a ";
        /// <summary>プロファイルインストールリスト</summary>
        public const string ARG_PF_INST_LIST = "-l:\"{0}\" ";
        /// <summary>RIP起動権限</summary>
        public const string ARG_AUTH_RLP = "-g:{0} ";
        /// <summary>シリアルキー</summary>
        public const string ARG_SERIALKEY = "-s:{0} ";
        /// <summary>起動チェック値</summary>
        public const string ARG_EXE_CHECK = "-c:{0} ";
        /// <summary>ユーザID</summary>
        public const string ARG_USERID = "-u:{0} ";
        /// <summary>更新後に再起動するLauncherのパス</summary>
        public const string ARG_THISPATH_ARG = "-tp:\"{0}\" ";
        /// <summary>更新前プログラムの退避先</summary>
        public const string ARG_BACKUP_PATH = "-bk:\"{0}\" ";
        /// <summary>キーワード</summary>
        public const string ARG_KEYWORD = "-kw:{0} ";

        /// <summary>バックアップフォルダ名の日時書式</summary>
        public const string dtFormat = "yyyyMMddHHmmss";
        /// <summary>未登録時のユーザID</summary>
        public const string DEFAULT_USERID = "0";
        /// <summary>代理店ライセンスページ(このマシンを指す)</summary>
        public const string AGENCY_URL = "http://localhost/";
        #endregion

        /// <summary>
        /// Built once when the type is first used and never replaced, so every caller reads and
        /// writes the same paths and license flag through Instance.
        /// </summary>
        private static readonly ActionInfoLauncher instance = new ActionInfoLauncher();

        /// <summary>
        /// Private so Instance is the only way to reach an object of this type.
        /// </summary>
        private ActionInfoLauncher()
        {
        }

        public static ActionInfoLauncher Instance
        {
            get { return instance; }
        }

        #region プロパティ
        /// <summary>ZENRAVIKClientインストールフォルダ</summary>
        public string ZenravikClientPath { get; set; }
        /// <summary>RIPインストールフォルダ</summary>
        public string RipPath { get; set; }
        /// <summary>解凍したDLプログラムのパス</summary>
        public string DLProgramPath { get; set; }
        /// <summary>DLプログラムのバックアップ先</summary>
        public string BackupProgramFilePath { get; set; }
        /// <summary>ライセンス確認結果</summary>
        public bool CheckLicense { get; set; }
        #endregion

        #region 引数作成
        /// <summary>
        /// Example: getArgMode("X") returns "-m:X ", with the trailing space included, so the next
        /// fragment can be appended directly.
        /// </summary>
        public string getArgMode(string mode)
        {
            return String.Format(ARG_ELLEREN_MODE, mode);
        }

        /// <summary>
        /// Reads ArgRegRLP from InitData at call time, so a value set after this class is first
        /// touched still takes effect.
        /// </summary>
        public string getArgRipReg()
        {
            return String.Format(ARG_REG_RIP, InitData.Instance.ArgRegRLP);
        }

        public string getArgEllerenReg()
        {
            return String.Format(ARG_REG_WEB, InitData.Instance.ArgRegWeb);
        }

        /// <summary>
        /// The batch value is put inside quotes, so a value holding spaces stays one quoted token;
        /// a value that itself contains a quote is inserted unchanged.
        /// </summary>
        public string getArgBat()
        {
            return String.Format(ARG_BAT, InitData.Instance.ArgBat);
        }

        /// <summary>
        /// Quoted as a path, as with "-bk:\"C:\\x\" ".
        /// </summary>
        public string getArgBackupPath(string path)
        {
            return String.Format(ARG_BACKUP_PATH, path);
        }

        /// <summary>
        /// Unlike the path fragments, the keyword is not quoted, so a keyword with a space would
        /// reach the child as two tokens.
        /// </summary>
        public string getArgKeyWord(string keyword)
        {
            return String.Format(ARG_KEYWORD, keyword);
        }
        #endregion
    }
}

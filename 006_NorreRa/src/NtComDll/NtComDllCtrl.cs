using System.Runtime.InteropServices;
using System.Text;

namespace NorreRa.NtComDll
{
    /// <summary>
    /// DLLメソッドインターフェース
    /// </summary>
    public class NtComDllCtrl{
        /// <summary>ログレベル(デバッグ・中位)</summary>
        public const int NT_COM_LOG_DEBUG_MIDDLE = 2;

        /********************************************************/
        /*　C/C++関数をC#で宣言　　　　　　　　　               */
        /********************************************************/
        //DLLライブラリの初期化
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static void NtWebClientCom_Initialize(string rootkey);

        //DLLライブラリの終了
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static void NtWebClientCom_Finalize();

        //ログレベル取得
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int GetLogLevel(string moduleName);

        /// <summary>
        /// 指定したキーからエントリの内容(文字列)を取得する
        /// </summary>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int GetSzEntry(int id, string subkey, string key, StringBuilder value);

        /// <summary>
        /// 指定したキーからエントリの内容(DWORD値)を取得する
        /// </summary>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int GetDWordEntry(int id, string subkey, string key, ref uint value);

        /// <summary>
        /// 指定したキーにエントリの内容を設定する　ＳＺ
        /// </summary>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int SetSzEntry(int id, string subkey, string key, string value);

        /// <summary>
        /// 指定したキーにエントリの内容を設定する　ＤＷＯＲＤ
        /// </summary>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int SetDWordEntry(int id, string subkey, string key, uint value);

        /// <summary>
        /// 指定したキー存在をチェックを行う
        /// </summary>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static bool IsExistKey(int id, string subkey);

        /// <summary>
        /// 指定したエントリー存在をチェックを行う
        /// </summary>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static bool IsExistEntry(int id, string subkey, string key);

        /// <summary>
        /// 指定したキーの削除
        /// </summary>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int DelKey(int id, string subkey);

        /// <summary>
        /// 指定したエントリーの削除
        /// </summary>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int DelEntry(int id, string subkey, string key);

        /// <summary>
        /// プリンタ情報の設定
        /// </summary>
        /// <returns></returns>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int SetPrnInfo(int key1, int key2, string key,
                    string valProNo, string valRipVer, string valDate, string valSerial, string valPcId, string valCancel,
                    string valLocale, string valFormatVer, string FolderRip);

        /// <summary>
        /// プリンタ情報の取得
        /// </summary>
        /// <returns></returns>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int GetPrnInfo(int key1, int key2, string key,
                    StringBuilder valProNo, StringBuilder valRipVer, StringBuilder valDate, StringBuilder valSerial,
                    StringBuilder valPcId, StringBuilder valCancel, StringBuilder valLocale,
                    StringBuilder valFormatVer, string FolderRip);

        /// <summary>
        /// カット情報の設定
        /// </summary>
        /// <returns></returns>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int SetCutInfo(int key1, int key2, string FolderRip, string valCancel, string valFormatVer);

        /// <summary>
        /// カット情報の取得
        /// </summary>
        /// <returns></returns>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int GetCutInfo(int key1, int key2, string FolderRip,
                StringBuilder valCancel, StringBuilder valFormatVer);

        /// <summary>
        /// Windows情報の設定
        /// </summary>
        /// <returns></returns>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int SetWinInfo(int key1, int key2,
            string valStatus, string valTimeLimit, string valProNo, string valRipVer, string valDate,
            string valSerial, string valPcId, string valCancel, string valLocale,
            string valLastRun, string valFormatVer);

        /// <summary>
        /// Windows情報の取得
        /// </summary>
        /// <returns></returns>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int GetWinInfo(int key1, int key2,
                    StringBuilder valStatus, StringBuilder valTimeLimit, StringBuilder valProNo, StringBuilder valRipVer, StringBuilder valDate,
                    StringBuilder valSerial, StringBuilder valPcId, StringBuilder valCancel, StringBuilder valLocale,
                    StringBuilder valLastRun, StringBuilder valFormatVer);

        /// <summary>
        /// Windows情報の存在チェック
        /// </summary>
        /// <returns></returns>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int IsWinInfo(int key1, int key2);

        /// <summary>
        /// ELLERENEnv情報の設定
        /// </summary>
        /// <returns></returns>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int SetEllerenEnvInfo(int key1, int key2,
                        string valStatus, string valTimeLimit, string valProNo, string valRipVer, string valDate,
                        string valSerial, string valPcId, string valCancel, string valLocale,
                        string valLastRun, string valFormatVer);

        /// <summary>
        /// ELLERENEnv情報の設定
        /// </summary>
        /// <returns></returns>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int SetEllerenEnvUserInfo(int key1, int key2,
                        string valStatus, string valTimeLimit, string valProNo, string valRipVer, string valDate,
                        string valSerial, string valPcId, string valCancel, string valLocale,
                        string valLastRun, string valUserid, string valMailAddress,
                        string valCompanyname, string valDivisionname, string valAddress, string valPrnPlotter, string valFormatVer);

        /// <summary>
        /// ELLERENEnv情報の取得
        /// </summary>
        /// <returns></returns>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int GetEllerenEnvInfo(int key1, int key2,
                    StringBuilder valStatus, StringBuilder valTimeLimit, StringBuilder valProNo, StringBuilder valRipVer, StringBuilder valDate,
                    StringBuilder valSerial, StringBuilder valPcId, StringBuilder valCancel, StringBuilder valLocale,
                    StringBuilder valLastRun, StringBuilder valFormatVer);

        /// <summary>
        /// ELLERENEnv情報の取得
        /// </summary>
        /// <returns></returns>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int GetEllerenEnvUserInfo(int key1, int key2,
                    StringBuilder valStatus, StringBuilder valTimeLimit, StringBuilder valProNo, StringBuilder valRipVer, StringBuilder valDate,
                    StringBuilder valSerial, StringBuilder valPcId, StringBuilder valCancel, StringBuilder valLocale,
                    StringBuilder valLastRun, StringBuilder valUserid, StringBuilder valMailAddress,
                    StringBuilder valCompanyname, StringBuilder valDivisionname, StringBuilder valAddress, StringBuilder valPrnPlotter, StringBuilder valFormatVer);

        /// <summary>
        /// ELLERENEnv情報の存在チェック
        /// </summary>
        /// <returns></returns>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int IsEllerenEnvInfo(int key1, int key2);

        /// <summary>
        /// 暗号化処理
        /// </summary>
        /// <returns></returns>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int GetCodeInfo(int key1, int key2, int flg, string codeKeyIn, string codeIVIn,
                    StringBuilder codeKeyOut, StringBuilder codeIVOut);

        /// <summary>
        /// RIP連携用シリアルキー認証
        /// </summary>
        /// <returns></returns>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int CheckSerialkey(string serialKey, ref int result);

        /// <summary>
        /// 暗号キーの取得
        /// </summary>
        /// <returns></returns>
        [DllImport("NtWebClientCom.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static int GetRlArgKey(StringBuilder outputval);

    }
}

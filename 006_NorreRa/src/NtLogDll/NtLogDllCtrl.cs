using System.Runtime.InteropServices;

namespace NorreRa.NtLogDll
{
    /// <summary>
    /// DLLメソッドインターフェース
    /// </summary>
    public class NtLogDllCtrl
    {
        /******************************/
        /*　C/C++関数をC#で宣言    　 */
        /* Unicodeに対応              */
        /******************************/
        //DLLライブラリの初期化
        [DllImport("NtWebClientLog.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static bool NtWebClientLog_Initialize(string Rootkey, int reguse);

        //DLLライブラリの終了
        [DllImport("NtWebClientLog.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static void NtWebClientLog_Finalize();

        //ログ出力実現メソッド
        [DllImport("NtWebClientLog.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static void WebClientMsgLogW(int LogLvl, string Msg, string FileName, int LineNumber, System.IntPtr RootObj);

        //ログエラー出力実現メソッド
        [DllImport("NtWebClientLog.dll", CharSet = CharSet.Unicode, CallingConvention = CallingConvention.Cdecl)]
        public extern static void WebClientMsgErrW(int ErrMsgId, int ErrDetailCode, string Msg, string FileName, int LineNumber, System.IntPtr RootObj);
    }
}

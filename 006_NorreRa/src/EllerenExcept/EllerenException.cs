/*
 * Carries a message, the name of the method it concerns, an output mode and message-box button
 * settings, and sends them to the shared logger held by InitData.Instance.LogOutInstance. Callers
 * create one per method with only the method name and use it to log start and end lines through
 * NtLogOut. On failure they fill it with SetParameter and throw it, and the catching code calls
 * NtOutwithMode. That method picks the log file, error log, warning dialog or error dialog from
 * the mode. The mode constants are compared by value, so an integer outside 1 to 3 is treated as
 * plain logging.
 */
using System;
using System.Windows.Forms;
using NorreRa.Initialize;

namespace NorreRa.EllerenExcept
{
    /// <summary>
    /// MIWS独自の例外クラス
    /// </summary>
    public class EllerenException : Exception
    {
        /* クラス定数 */
        public static int OUT_MODE_LOGOUT = 0;
        public static int OUT_MODE_ERROUT = 1;
        public static int OUT_MODE_WARNDIALG = 2;
        public static int OUT_MODE_ERRDIALG = 3;

        /// <summary>ログレベルID</summary>
        public static class NTLOG_ID
        {
            public const int METHOD_START = 1;
        }

        /* インスタンス変数 */
        private string i_message;
        private string i_MethodName;
        private MessageBoxButtons i_buttons;
        private MessageBoxDefaultButton i_defaultButton;
        /// <summary>
        /// Starts at 0 (OUT_MODE_LOGOUT); constructors and SetParameter overloads without an
        /// outMode argument leave it at that value or unchanged.
        /// </summary>
        private int i_outMode = OUT_MODE_LOGOUT;		//出力モード

        /// <summary>
        /// コンストラクタ①
        /// </summary>
        /// <param name="MethodName"></param>
        public EllerenException(string MethodName)
        {
            // The base Exception constructor is called without arguments, so Exception.Message
            // does not return i_message; the text reaches output only through the Nt* methods.
            // Buttons stay at their enum default of 0 (OK, Button1).
            this.i_MethodName = MethodName;
        }

        /// <summary>
        /// コンストラクタ②
        /// </summary>
        /// <param name="message"></param>
        public EllerenException(string message, string MethodName)
        {
            this.i_message = message;
            this.i_MethodName = MethodName;
        }

        /// <summary>
        /// コンストラクタ③
        /// </summary>
        /// <param name="outMode"></param>
        /// <param name="message"></param>
        public EllerenException(int outMode, string message, string MethodName)
        {
            this.i_outMode = outMode;
            this.i_message = message;
            this.i_MethodName = MethodName;
        }

        /// <summary>
        /// コンストラクタ④
        /// </summary>
        /// <param name="message"></param>
        /// <param name="buttons"></param>
        /// <param name="defaultButton"></param>
        public EllerenException(string message, string MethodName, MessageBoxButtons buttons,
                             MessageBoxDefaultButton defaultButton)
        {
            this.i_message = message;
            this.i_MethodName = MethodName;
            this.i_buttons = buttons;
            this.i_defaultButton = defaultButton;
        }
        /// <summary>
        /// コンストラクタ⑤
        /// </summary>
        /// <param name="outMode"></param>
        /// <param name="message"></param>
        /// <param name="buttons"></param>
        /// <param name="defaultButton"></param>
        public EllerenException(int outMode, string message, string MethodName, MessageBoxButtons buttons,
                             MessageBoxDefaultButton defaultButton)
        {
            this.i_outMode = outMode;
            this.i_message = message;
            this.i_MethodName = MethodName;
            this.i_buttons = buttons;
            this.i_defaultButton = defaultButton;
        }

        /// <summary>
        /// 出力モードを設定する。
        /// </summary>
        public int OutMode
        {
            get
            {
                return this.i_outMode;
            }
            set
            {
                this.i_outMode = value;
            }
        }

        //------------------
        // メンバメソッド
        //------------------
        /// <summary>
        /// メッセージを設定する。
        /// プロパティだと、ちょっと設定しにくいっぽかったので、プロパティはあきらめた。
        /// </summary>
        public void SetParameter(string message)
        {
            // Keeps the current output mode and buttons, so an instance already switched to error
            // mode stays in that mode.
            this.i_message = message;
        }

        /// <summary>
        /// メッセージを設定する。
        /// プロパティだと、ちょっと設定しにくいっぽかったので、プロパティはあきらめた。
        /// </summary>
        public void SetParameter(int outMode, string message)
        {
            // The overloads taking outMode let a thrown instance choose its own destination in
            // NtOutwithMode, e.g. 1 sends it to the error log instead of the normal log.
            this.i_outMode = outMode;
            this.i_message = message;
        }

        /// <summary>
        /// メッセージを設定する。
        /// プロパティだと、ちょっと設定しにくいっぽかったので、プロパティはあきらめた。
        /// </summary>
        public void SetParameter(string message, MessageBoxButtons buttons, MessageBoxDefaultButton defaultButton)
        {
            this.i_message = message;
            this.i_buttons = buttons;
            this.i_defaultButton = defaultButton;
        }

        /// <summary>
        /// メッセージを設定する。
        /// プロパティだと、ちょっと設定しにくいっぽかったので、プロパティはあきらめた。
        /// </summary>
        public void SetParameter(int outMode, string message, MessageBoxButtons buttons, MessageBoxDefaultButton defaultButton)
        {
            this.i_outMode = outMode;
            this.i_message = message;
            this.i_buttons = buttons;
            this.i_defaultButton = defaultButton;
        }

        /// <summary>
        /// 出力モードによる出力を行う。
        /// </summary>
        /// <remarks>
        /// 出力モードによって出力先を分岐することが目的なので、
        /// 判定が惜しいし、出力処理自体もぶっちゃけただの分岐なので
        /// シンプルに出力先を分けるだけとする！
        /// MIWSの出力規約により、出力メソッドを変える
        /// </remarks>
        public DialogResult NtOutwithMode()
        {
            // OK is returned for the two non-dialog modes; only the dialog modes replace it with
            // the button the user pressed.
            DialogResult d = DialogResult.OK;

            //出力モードによる出力先の判定･･･Fatal回避！
            if (this.i_outMode == EllerenException.OUT_MODE_ERROUT)
            {
                this.NtErrOut();//エラー出力
            }
            else if (this.i_outMode == EllerenException.OUT_MODE_WARNDIALG)
            {
                d = this.NtWarnOutWithDialog();//警告ダイアログ出力
            }
            else if (this.i_outMode == EllerenException.OUT_MODE_ERRDIALG)
            {
                d = this.NtErrOutWithDialog();//エラーダイアログ出力
            }
            else
            {
                // Any mode other than 1, 2 or 3, including the default 0, is logged at level 0
                // with the stored message.
                this.NtLogOut(0, i_message);//ログ出力
            }
            return d;
        }

        /// <summary>
        /// ログファイル出力を行う。
        /// </summary>
        public void NtLogOut(int logLvl, string message)
        {
            // Uses the explicit level and text rather than i_message, so one instance can trace
            // the start and end of a method without changing the message set for a later error.
            InitData.Instance.LogOutInstance.NtLogOut(logLvl, message, this.i_MethodName);
        }

        /// <summary>
        /// エラーログファイル出力を行う。
        /// </summary>
        public void NtErrOut()
        {
            InitData.Instance.LogOutInstance.NtErrOut(this.i_message, this.i_MethodName);
        }

        /// <summary>
        /// 警告メッセージダイアログ表示を行う。
        /// </summary>
        public DialogResult NtWarnOutWithDialog()
        {
            // Passes the stored buttons and default button, which are 0 (OK, Button1) unless a
            // constructor or SetParameter set them.
            DialogResult d = InitData.Instance.LogOutInstance.NtWarnOutWithDialog(this.i_message, this.i_MethodName,
                this.i_buttons, this.i_defaultButton);
            return d;
        }

        /// <summary>
        /// エラーダイアログ表示を行う。
        /// </summary>
        public DialogResult NtErrOutWithDialog()
        {
            DialogResult d = InitData.Instance.LogOutInstance.NtErrOutWithDialog(this.i_message, this.i_MethodName,
                this.i_buttons, this.i_defaultButton);
            return d;
        }
    }
}

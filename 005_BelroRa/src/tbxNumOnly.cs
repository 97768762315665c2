/*
 * A TextBox that accepts only digits and backspace, caps the typed length at i_MaxLen characters,
 * and blocks pasting both by Ctrl+V and through the default right-click menu.
 */
using System.Windows.Forms;


namespace BelroRa
{
    /// <summary>
    /// 数字のみ入力できるTextBox
    /// </summary>
    public class tbxNumOnly : TextBox
    {
        /// <summary>
        /// ペーストを表すキー
        /// </summary>
        private const Keys pasteKeys = Keys.V | Keys.Control;

        /// <summary>
        /// 最大入力桁数
        /// </summary>
        private int i_MaxLen;

        public tbxNumOnly()
        {
            // An empty context menu replaces the default one, so right-click offers no Paste item.
            this.ContextMenu = new ContextMenu();
            this.KeyPress += new KeyPressEventHandler(this.tbxNumOnly_KeyPress);

            // Nine digits; there is no setter, so the cap is fixed.
            i_MaxLen = 9;
        }

        /// <summary>
        /// 数字以外が入力された場合処理を無効にする
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void tbxNumOnly_KeyPress(object sender, KeyPressEventArgs e)
        {


            // 0x08 is backspace, which is let through here and also at the length cap below.
            if ((e.KeyChar < '0' || '9' < e.KeyChar) &&
                0x08 != e.KeyChar)
            {
                e.Handled = true;
            }

                        if ( e.KeyChar != 0x08 )
                        {
                            // Counts the whole current text, so once 9 characters are present any
                            // digit is refused, even when a selection would be replaced.
                            if (this.Text.Length >= i_MaxLen)
                            {
                                e.Handled = true;
                            }
                        }
        }
        /// <summary>
        /// Ctrl+Vによる貼り付けを無効にする
        /// </summary>
        /// <param name="msg"></param>
        /// <param name="keyData"></param>
        /// <returns></returns>
        protected override bool ProcessCmdKey(ref Message msg, Keys keyData)
        {
            // Returning true swallows the key here, so the paste never reaches the text box.
            if ((keyData & tbxNumOnly.pasteKeys) == tbxNumOnly.pasteKeys)
            {
                //Ctrl+Vキーが押された場合、処理を抜ける
                return true;
            }

            return base.ProcessCmdKey(ref msg, keyData);
        }
    }
}

/*
 * Builds a fixed-size proxy settings page: a group box with use/unused radio buttons, address,
 * numeric port, an account checkbox, user and password, plus OK and Cancel buttons. The page does
 * not act on its buttons itself. Each click is forwarded, as EVENTID_CLICK_BTN_OK or
 * EVENTID_CLICK_BTN_CANCEL, to the AbWzdCtrl registered through setWzdCtrlInstance, and that
 * controller decides what to save. The controller also fills and reads the fields through the
 * properties and sets all captions through the localize methods. setWzdCtrlInstance must therefore
 * be called before either button can be clicked.
 */
using System;
using System.Windows.Forms;

namespace BelroRa
{
    /// <summary>
    /// プロキシ設定ウィザードページ(WzdCtrlOptionProxyが制御する)
    /// </summary>
    public class WzdPanelPageOptProxy : UserControl
    {
        #region 定義宣言
        /// <summary>OKボタン押下イベント</summary>
        public const int EVENTID_CLICK_BTN_OK = 1;
        /// <summary>キャンセルボタン押下イベント</summary>
        public const int EVENTID_CLICK_BTN_CANCEL = 2;

        /// <summary>
        /// Receives the button events; it stays null until setWzdCtrlInstance runs.
        /// </summary>
        private AbWzdCtrl i_wzdCtrl;
        private int i_createMode;

        private GroupBox grpProxyServer = new GroupBox();
        private RadioButton rbtnUse = new RadioButton();
        private RadioButton rbtnUnUse = new RadioButton();
        private Label lbAddress = new Label();
        private TextBox tbxAddress = new TextBox();
        private Label lbPortNo = new Label();
        /// <summary>
        /// A tbxNumOnly box, so the port text holds digits only, at most nine of them.
        /// </summary>
        private tbxNumOnly tbxPortNo = new tbxNumOnly();
        private CheckBox cbxAccount = new CheckBox();
        private Label lbUserName = new Label();
        private TextBox tbxUserName = new TextBox();
        private Label lbPasswd = new Label();
        private TextBox tbxPasswd = new TextBox();
        private Button btnOK = new Button();
        private Button btnCancel = new Button();
        #endregion 定義宣言

        /// <summary>
        /// コンストラクター
        /// </summary>
        /// <param name="mode">作成モード(WzdCtrlOptionProxy.wzCreateMode)</param>
        public WzdPanelPageOptProxy(int mode)
        {
            i_createMode = mode;

            this.Size = new System.Drawing.Size(400, 260);

            grpProxyServer.SetBounds(10, 10, 380, 200);
            rbtnUse.SetBounds(15, 20, 150, 22);
            rbtnUnUse.SetBounds(180, 20, 150, 22);
            lbAddress.SetBounds(15, 55, 110, 20);
            tbxAddress.SetBounds(130, 52, 230, 20);
            lbPortNo.SetBounds(15, 85, 110, 20);
            tbxPortNo.SetBounds(130, 82, 80, 20);
            cbxAccount.SetBounds(15, 112, 250, 22);
            lbUserName.SetBounds(30, 142, 95, 20);
            tbxUserName.SetBounds(130, 139, 230, 20);
            lbPasswd.SetBounds(30, 170, 95, 20);
            tbxPasswd.SetBounds(130, 167, 230, 20);
            // Characters typed into the password box are shown as '*'; the Password property still
            // gives the real text.
            tbxPasswd.PasswordChar = '*';
            // Every field is a child of the group box, so the bounds above are relative to the
            // group box and not to the page.
            grpProxyServer.Controls.AddRange(new Control[] {
                rbtnUse, rbtnUnUse, lbAddress, tbxAddress, lbPortNo, tbxPortNo,
                cbxAccount, lbUserName, tbxUserName, lbPasswd, tbxPasswd });

            btnOK.SetBounds(220, 222, 80, 26);
            btnCancel.SetBounds(310, 222, 80, 26);
            // Both buttons go through a private handler that only forwards the click, keeping all
            // decisions in the wizard controller.
            btnOK.Click += new EventHandler(this.btnOK_Click);
            btnCancel.Click += new EventHandler(this.btnCancel_Click);

            this.Controls.AddRange(new Control[] { grpProxyServer, btnOK, btnCancel });
        }

        /// <summary>
        /// イベント通知先のウィザード制御を設定する
        /// </summary>
        public void setWzdCtrlInstance(AbWzdCtrl wzdCtrl)
        {
            // Calling this again replaces the earlier controller; only the last one gets events.
            i_wzdCtrl = wzdCtrl;
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            // Forwards the original sender and arguments with the event ID, so the controller can
            // tell OK from Cancel by ID alone.
            i_wzdCtrl.GenerateEvent(EVENTID_CLICK_BTN_OK, sender, e);
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            i_wzdCtrl.GenerateEvent(EVENTID_CLICK_BTN_CANCEL, sender, e);
        }

        #region 現地化
        public void localizeGrpProxyServer(string text) { grpProxyServer.Text = text; }
        public void localizeRbtnUse(string text) { rbtnUse.Text = text; }
        public void localizeRbtnUnUse(string text) { rbtnUnUse.Text = text; }
        public void localizeLbAddress(string text) { lbAddress.Text = text; }
        public void localizeLbPortNo(string text) { lbPortNo.Text = text; }
        public void localizeCbxAccount(string text) { cbxAccount.Text = text; }
        public void localizeLbUserName(string text) { lbUserName.Text = text; }
        public void localizeLbPasswd(string text) { lbPasswd.Text = text; }
        public void localizeBtnOK(string text) { btnOK.Text = text; }
        public void localizeBtnCancel(string text) { btnCancel.Text = text; }
        #endregion 現地化

        #region プロパティ
        /// <summary>プロキシを使用する</summary>
        public bool ProxyUse
        {
            get { return rbtnUse.Checked; }
            // Sets both buttons explicitly, so after any assignment exactly one is checked. For
            // example, false checks "unused" and clears "use".
            set { rbtnUse.Checked = value; rbtnUnUse.Checked = !value; }
        }

        /// <summary>アカウントを使用する</summary>
        public bool AccountUse
        {
            get { return cbxAccount.Checked; }
            set { cbxAccount.Checked = value; }
        }

        public string IpAddress
        {
            get { return tbxAddress.Text; }
            set { tbxAddress.Text = value; }
        }

        public string UserName
        {
            get { return tbxUserName.Text; }
            set { tbxUserName.Text = value; }
        }

        public string Password
        {
            get { return tbxPasswd.Text; }
            set { tbxPasswd.Text = value; }
        }

        /// <summary>ポート番号(未入力は0)</summary>
        public int PortNumber
        {
            get
            {
                int port;
                // Empty or unparsable text gives 0, for example "" gives 0 and "8081" gives 8081.
                // Because the box takes at most nine digits, the largest value, 999999999, still
                // fits in an int.
                return int.TryParse(tbxPortNo.Text, out port) ? port : 0;
            }
            // Writes the number as plain digits, so a negative value would put a minus sign the
            // box itself does not let users type.
            set { tbxPortNo.Text = value.ToString(); }
        }
        #endregion プロパティ
    }
}

/*
 * Base controller for one wizard page. A subclass builds the page's UserControl. This class holds
 * that page together with its own and next page numbers, the enabled state, visibility and caption
 * of the Next, Back and Cancel buttons, and a background flag, all exposed as properties for the
 * hosting form. initWzdCtrl runs createPanelPage and then initPanelPage, logs start and end, and
 * turns any exception into a logged or dialog-shown error with a false result. The other hooks do
 * nothing or report success by default, and each subclass must supply postProcessing.
 */
using System;
using System.Windows.Forms;


using NorreRa.Localize;

using NorreRa.EllerenExcept;
using NorreRa.EllerenTrace;

namespace BelroRa
{
    /// <summary>
    /// ウイザード制御抽象クラス
    /// </summary>
    public abstract class AbWzdCtrl
    {
        /// <summary>
        /// Used only as the prefix of the log and error context names built in this class's
        /// methods; the derived class keeps its own separate field of the same name.
        /// </summary>
        private string i_className = "AbWzdCtrl";

        #region 定義宣言

        /// <summary>
        /// Both page numbers start at -1 and stay there until a subclass assigns them;
        /// propNextPanelPageNo lets outside callers overwrite the next number, while the own number
        /// can only be set from inside a subclass.
        /// </summary>
        protected int wzdPnlPageNextNo = -1;
        protected int wzdPnlPageNo = -1;

        /// <summary>
        /// Holds the page built by createPanelPage; it is null until that has run, so
        /// getPanelPageInstance returns null before initWzdCtrl.
        /// </summary>
        protected UserControl objUserControl   = default(UserControl);
        /// <summary>
        /// isNextButton, isBackButton and isCancelButton back the ...Enabled properties and start
        /// false here.
        /// </summary>
        protected bool        isBackground     = default(bool);
        protected bool        isLastPanel      = default(bool);
        protected bool        isNextButton     = default(bool);
        protected bool        isBackButton     = default(bool);
        protected bool        isCancelButton   = default(bool);

        /// <summary>
        /// These visibility fields back propIsNextButton, propIsBackButton and propIsCancelButton
        /// and start true, unlike the enabled flags above.
        /// </summary>
        protected bool        isNextBtnVisible = true;
        protected bool        isBackBtnVisible = true;
        protected bool        isCancelBtnVisible = true;

        /// <summary>
        /// Captions start empty until a subclass fills them, for example from the localized literal
        /// table.
        /// </summary>
        protected string      nameNextButton   = "";
        protected string      nameBackButton   = "";
        protected string      nameCancelButton = "";
        protected bool        isDisplayBackCtrl = true;

        #endregion 定義宣言

        #region 関数宣言

        /// <summary>
        /// Must build the page and store it in objUserControl; returning false makes initWzdCtrl
        /// stop before initPanelPage.
        /// </summary>
        protected abstract bool createPanelPage();
        #region initWzdCtrl
        /// <summary>
        /// ウィザードボタン制御の初期化処理
        /// </summary>
        /// <returns>true:正常 false:異常</returns>
        public virtual bool initWzdCtrl()
        {
            // Stays false unless initPanelPage completes, so a failed creation and a thrown
            // exception both report failure.
            bool bReturn = false;
            // The method name is appended so log lines and error dialogs from this call are tagged
            // as AbWzdCtrl(initWzdCtrl).
            var objException = new EllerenException(i_className + "(initWzdCtrl)");

            try
            {
                objException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // Creation must come first because initPanelPage works on the page it stores; the
                // early return still passes through finally, so the End log line is written.
                if (!this.createPanelPage())
                    return false;

                bReturn = this.initPanelPage();
            }
            catch (EllerenException exc)
            {
                // Errors of the own exception type are output in their own mode; any other
                // exception has its message attached to this method's context and is shown in an
                // error dialog. Either way nothing is rethrown and the method returns false.
                exc.NtOutwithMode();
            }
            catch (Exception exc)
            {
                objException.SetParameter(exc.Message);
                objException.NtErrOutWithDialog();
            }
            finally
            {
                objException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return bReturn;
        }
        #endregion initWzdCtrl

        #region GenerateEvent
        /// <summary>
        /// 「戻る」「次へ」「閉じる」ボタン制御操作イベントインターフェイス処理
        /// </summary>
        /// <param name="eventID">イベント識別データ</param>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public virtual void GenerateEvent(int eventID, Object sender, EventArgs e)
        {
        }
        #endregion GenerateEvent

        #region initPanelPage
        /// <summary>
        /// パネルページ個別処理の初期化処理
        /// </summary>
        /// <returns>true:正常 false:異常</returns>
        protected virtual bool initPanelPage()
        {
            // The default has nothing to set up and reports success; subclasses override it to
            // configure the page they created.
            return true;
        }
        #endregion initPanelPage

        #region getPanelPage
        /// <summary>
        /// PanelPageオブジェクトを取得する。
        /// </summary>
        /// <returns>UserControlオブジェクト</returns>
        public virtual UserControl getPanelPageInstance()
        {

            return objUserControl;    
           
        }
        #endregion getPanelPage

        #region preProcessing
        /// <summary>
        /// 開始処理
        /// </summary>
        /// <returns>true:正常 false:異常</returns>
        public virtual bool preProcessing()
        {
            // The base start hook does nothing and succeeds; WzdCtrlOptionProxy overrides it to
            // fill its page from stored settings.
            return true;
        }

        #endregion preProcessing

        #region postProcessing
        /// <summary>
        /// 終了処理
        /// </summary>
        /// <returns>true:正常 false:異常</returns>
        public abstract bool postProcessing();

        #endregion postProcessing

        #region RetorationPanelPage
        /// <summary>
        /// リストア処理
        /// </summary>
        /// <returns>true:正常 false:異常</returns>
        public virtual bool RestorationPanelPage()
        {
            // Restore hook that succeeds without doing anything unless overridden.
            return true;
        }

        #endregion RetorationPanelPage

        #region changeFormButtun
        /// <summary>
        /// FormのButtonの物理位置を変更する
        /// </summary>
        public virtual void changeFormButtun() 
        {
        }

        #endregion changeFormButtun

        #region IsProcBackgound
        /// <summary>
        /// backgournd上で動作する処理リスト
        /// </summary>
        /// <returns>引数が、true:PanelPage通信あり false:PanelPage通信なし</returns>
        public bool IsProcBackgound()
        {
            // Reports isBackground as a subclass set it; there is no public setter.
            return isBackground;
        }
        #endregion

        #endregion 関数宣言

        #region プロパティ
        #region propPanelPangeNo
        /// <summary>
        /// Read-only; the own page number changes only inside a subclass, for example through
        /// WzdCtrlOptionProxy.setPageNo.
        /// </summary>
        public int propPanelPageNo
        {
            get
            {
                return this.wzdPnlPageNo;
            }
        }
        #endregion propPanelPangeNo
        #region propNextPanelPageNo
        public int propNextPanelPageNo
        {
            set
            {
                this.wzdPnlPageNextNo = value;
            }
            get
            {
                return this.wzdPnlPageNextNo;
            }
        }
        #endregion propPanelPangeNo
        #region propIsLastPanel
        public bool propIsLastPanel
        {
            get
            {
                return this.isLastPanel;
            }
        }
        #endregion propIsLastPanel
        #region propIsNextButton
        /// <summary>
        /// This pair reads and writes the visibility field isNextBtnVisible, not isNextButton; the
        /// enabled state is in propIsNextButtonEnabled.
        /// </summary>
        public bool propIsNextButton
        {
            get
            {
                return this.isNextBtnVisible;
            }
            set
            {
                this.isNextBtnVisible = value;
            }
        }
        #endregion propIsNextButton
        #region propIsBackButton
        /// <summary>
        /// Maps to the Back button's visibility field isBackBtnVisible.
        /// </summary>
        public bool propIsBackButton
        {
            get
            {
                return this.isBackBtnVisible;
            }
            set
            {
                this.isBackBtnVisible = value;
            }
        }
        #endregion propIsBackButton
        #region propIsCancelButton
        /// <summary>
        /// Maps to the Cancel button's visibility field isCancelBtnVisible.
        /// </summary>
        public bool propIsCancelButton
        {
            get
            {
                return this.isCancelBtnVisible;
            }
            set
            {
                this.isCancelBtnVisible = value;
            }
        }
        #endregion propIsCancelButton

        #region propIsNextButtonEnabled
        /// <summary>
        /// Enabled state maps to isNextButton; visibility is kept separately in propIsNextButton.
        /// </summary>
        public bool propIsNextButtonEnabled
        {
            get
            {
                return this.isNextButton;
            }
            set
            {
                this.isNextButton = value;
            }
        }
        #endregion propIsNextButtonEnabled
        #region propIsBackButtonEnabled
        public bool propIsBackButtonEnabled
        {
            get
            {
                return this.isBackButton;
            }
            set
            {
                this.isBackButton = value;
            }
        }
        #endregion propIsBackButtonEnabled
        #region propIsCancelButtonEnabled
        public bool propIsCancelButtonEnabled
        {
            get
            {
                return this.isCancelButton;
            }
            set
            {
                this.isCancelButton = value;
            }
        }
        #endregion propIsCancelButtonEnabled

        #region propNameNextButton
        public string propNameNextButton
        {
            get
            {
                return this.nameNextButton;
            }
            set
            {
                this.nameNextButton = value;
            }
        }
        #endregion propNameNextButton

        #region propNameBackButton
        public string propNameBackButton
        {
            get
            {
                return this.nameBackButton;
            }
            set
            {
                this.nameBackButton = value;
            }
        }
        #endregion propNameBackButton

        #region propNameCancelButton
        public string propNameCancelButton
        {
            get
            {
                return this.nameCancelButton;
            }
            set
            {
                this.nameCancelButton = value;
            }
        }
        #endregion propNameCancelButton
        #region propIsDisplayBackCtrl
        /// <summary>
        /// Wraps isDisplayBackCtrl, which starts true here and is set false by the
        /// WzdCtrlOptionProxy constructors.
        /// </summary>
        public bool propIsDisplayBackCtrl
        {
            get
            {
                return this.isDisplayBackCtrl;
            }
            set
            {
                this.isDisplayBackCtrl = value;
            }
        }
        #endregion propIsDisplayBackCtrl

        #endregion プロパティ
    }
}

/*
 * Connects a wizard manager to a Windows Forms form by placing the manager's current page control
 * in one panel and setting the Back, Next and Cancel buttons from that page's settings. The form,
 * panel, buttons and manager are supplied through the properties and must all be set before
 * create, which builds the pages and shows page 0. setNextPanelPage, setBackPanelPage and
 * setRedisplayPanelPage each ask the manager for a control, replace the panel's contents with it
 * and refresh the buttons. On the last page, setNextPanelPage closes the form instead. Errors are
 * logged and reported inside each method.
 */
using System;
using System.Windows.Forms;
using NorreRa.EllerenExcept;

namespace BelroRa
{
    public abstract class AbWzdMainFormCtrl
    {

        //＜メンバ変数＞。
        protected Form fmMain;
        /// <summary>
        /// After every page switch this panel holds only the control just returned by the manager,
        /// because it is cleared before each add.
        /// </summary>
        protected Panel pnlMain;

        protected Button btnNext;
        protected Button btnBack;
        protected Button btnCancel;

        /// <summary>
        /// Owns all page and history state; this class only displays what the manager returns and
        /// refreshes the buttons.
        /// </summary>
        protected AbWzdCtrlManager objWzdCtrlManager;

        // このクラス自身の名称。
        private string i_className = "AbWzdMainFormCtrl";

        //--------------------------------------------

        /// <summary>
        /// AbWzdMainFormCtrlのインスタンスを初期化します。
        /// </summary>
        public AbWzdMainFormCtrl()
        {
        }

        /// <summary>
        /// ウィザードの画面を生成します。
        /// 
        /// <MainProcessing>
        /// ・初期画面(0番目のパネル)を取得して、フォームに表示する。
        /// </MainProcessing>
        /// </summary>
        public virtual void create()
        {
            // The manager must build its pages before getDefaultPanelPage can seed the history. A
            // failed build stops here, and nothing is placed in the panel.
            UserControl ucPanelPage;
            EllerenException ofException = new EllerenException(this.i_className + "(create)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");


                //＜MainProcessing＞
                // ・初期画面(0番目のパネル)を取得して、パネルに配置する。
                if( ! this.propWzdCtrlManager.create() )
                {
                    ofException.SetParameter( EllerenException.OUT_MODE_ERROUT, "Can not create panels");
                    throw ofException ;
                }
                ucPanelPage = this.propWzdCtrlManager.getDefaultPanelPage() ;

                // The panel is cleared and given page 0 before setButtonDisplay runs, so the
                // buttons are read from the page now on screen.
                this.propPanel.Controls.Clear();
                this.propPanel.Controls.Add( ucPanelPage ) ;
                this.setButtonDisplay();

            }
            catch (EllerenException ofEllerenEx)
            {
                // システム例外　or　致命的なエラー
                ofEllerenEx.NtOutwithMode();
            }
            catch (Exception ofEx)
            {
                // 致命的なエラー
                ofException.SetParameter(ofEx.Message);
                ofException.NtErrOutWithDialog();
            }
            finally
            {
                // 通知：処理終了
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }
        }

        /// <summary>
        /// 「戻る」ボタンが押下された際の処理を記述する
        /// </summary>
        /// <returns></returns>
        public virtual bool setBackPanelPage()
        {
            // True only when an earlier page control was obtained and placed in the panel.
            bool bRetValue = false;
            UserControl ucPanelPage;
            EllerenException ofException = new EllerenException(this.i_className + "(setBackPanelPage)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容

                // 戻る
                ucPanelPage = this.objWzdCtrlManager.getBackPanelPage() ;
                // A null control means the manager could not step back. The panel and buttons are
                // left as they were, although getBackPanelPage may already have removed history
                // entries.
                if( ucPanelPage == null )
                {
                    ofException.SetParameter( EllerenException.OUT_MODE_ERROUT, "Error: Cannot get back panel infomation.");
                    throw (ofException);
                }
                this.propPanel.Controls.Clear();
                this.propPanel.Controls.Add(ucPanelPage);
                this.setButtonDisplay();

                bRetValue = true;
            }
            catch (EllerenException ofEllerenEx)
            {
                // システム例外　or　致命的なエラー
                ofEllerenEx.NtOutwithMode();
            }
            catch (Exception ofEx)
            {
                // 致命的なエラー
                ofException.SetParameter(ofEx.Message);
                ofException.NtErrOutWithDialog();
            }
            finally
            {
                // 通知：処理終了
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            // 戻り値
            return bRetValue;
        }

        /// <summary>
        /// 「次へ」ボタンが押下された際の処理を記述する
        /// </summary>
        /// <returns></returns>
        public virtual bool setNextPanelPage()
        {
            UserControl ucPanelPage;
            bool bRetValue = false;
            EllerenException ofException = new EllerenException(this.i_className + "(setNextPanelPage)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容

                //次へ
                if( this.IsFinish( ) )
                {
                    // On the last page Next acts as Finish: the form is closed and false is
                    // returned, without asking the manager for another page.
                    bRetValue = false ;
                    this.propForm.Close();
                }
                else
                {
                    // getNextPanelPage records the target as the current page before returning, so
                    // the button calls below read the new page.
                    ucPanelPage = this.objWzdCtrlManager.getNextPanelPage() ;
                    if( ucPanelPage == null )
                    {
                        ofException.SetParameter( EllerenException.OUT_MODE_ERROUT, "Error: Cannot get next panel infomation.");
                        throw (ofException);
                    }

                    this.propPanel.Controls.Clear();
                    this.propPanel.Controls.Add(ucPanelPage);
                    // changeButtonDisplay runs on the newly current page before setButtonDisplay
                    // reads its flags and captions, so anything the page sets there is already in
                    // place.
                    this.objWzdCtrlManager.changeButtonDisplay();
                    this.setButtonDisplay();
                    bRetValue = true;
                }
            }
            catch (EllerenException ofEllerenEx)
            {
                // システム例外　or　致命的なエラー
                ofEllerenEx.NtOutwithMode();
            }
            catch (Exception ofEx)
            {
                // 致命的なエラー
                ofException.SetParameter(ofEx.Message);
                ofException.NtErrOutWithDialog();
            }
            finally
            {
                // 通知：処理終了
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return (bRetValue) ;
        }

        public virtual bool setRedisplayPanelPage()
        {
            // Shows the current page again, or an earlier one when the current page has
            // propIsDisplayBackCtrl false, and then refreshes the buttons.
            UserControl ucPanelPage;
            bool bRetValue = false;
            EllerenException ofException = new EllerenException(this.i_className + "(setRedisplayPanelPage)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容
                ucPanelPage = this.objWzdCtrlManager.getRedisplayPanelPage() ;
                if( ucPanelPage == null )
                {
                    ofException.SetParameter( EllerenException.OUT_MODE_ERROUT, "Error: Cannot get next panel infomation.");
                    throw (ofException);
                }
                this.propPanel.Controls.Clear();
                this.propPanel.Controls.Add(ucPanelPage);
                this.setButtonDisplay();

                bRetValue = true;
            }
            catch (EllerenException ofEllerenEx)
            {
                // システム例外　or　致命的なエラー
                ofEllerenEx.NtOutwithMode();
            }
            catch (Exception ofEx)
            {
                // 致命的なエラー
                ofException.SetParameter(ofEx.Message);
                ofException.NtErrOutWithDialog();
            }
            finally
            {
                // 通知：処理終了
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return (bRetValue) ;
        }

        protected virtual bool IsFinish()
        {
            // True when the manager reports the current page as last, which includes the case
            // where the current page cannot be read.
            bool bRetValue = false ;
            EllerenException ofException = new EllerenException(this.i_className + "(IsFinish)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容
                if( this.objWzdCtrlManager.IsLastPanelPages() )
                {
                    bRetValue = true ;
                }

            }
            catch (EllerenException ofEllerenEx)
            {
                // システム例外　or　致命的なエラー
                ofEllerenEx.NtOutwithMode();
            }
            catch (Exception ofEx)
            {
                // 致命的なエラー
                ofException.SetParameter(ofEx.Message);
                ofException.NtErrOutWithDialog();
            }
            finally
            {
                // 通知：処理終了
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return (bRetValue) ;

        }
        
        public void setButtonDisplay()
        {
            // Takes the visibility, enabled state and caption of all three buttons from the
            // current page. Each manager call handles its own errors, so one failed read yields
            // that value's default, true or empty text, without stopping the rest.
            EllerenException ofException = new EllerenException(this.i_className + "(setButtonDisplay)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容
                this.propBackButton.Visible = this.propWzdCtrlManager.IsBackButton();
                this.propNextButton.Visible = this.propWzdCtrlManager.IsNextButton();
                this.propCancelButton.Visible = this.propWzdCtrlManager.IsCancelButton();

                this.propBackButton.Enabled = this.propWzdCtrlManager.IsBackButtonEnabled();
                this.propNextButton.Enabled = this.propWzdCtrlManager.IsNextButtonEnabled();
                this.propCancelButton.Enabled = this.propWzdCtrlManager.IsCancelButtonEnabled();

                this.propBackButton.Text  = this.propWzdCtrlManager.getBackButtonName();
                this.propNextButton.Text  = this.propWzdCtrlManager.getNextButtonName();
                this.propCancelButton.Text    = this.propWzdCtrlManager.getCancelButtonName();
            }
            catch (EllerenException ofEllerenEx)
            {
                // システム例外　or　致命的なエラー
                ofEllerenEx.NtOutwithMode();
            }
            catch (Exception ofEx)
            {
                // 致命的なエラー
                ofException.SetParameter(ofEx.Message);
                ofException.NtErrOutWithDialog();
            }
            finally
            {
                // 通知：処理終了
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }
        }

        //＜プロパティ＞
        public AbWzdCtrlManager propWzdCtrlManager
        {
            // Same field that the navigation methods read directly as objWzdCtrlManager.
            get { return this.objWzdCtrlManager; }
            set { objWzdCtrlManager = value; }
        }

        public Form propForm
        {
            get { return this.fmMain ; }
            set { this.fmMain = value; }
        }

        public Panel propPanel
        {
            get { return this.pnlMain; }
            set { this.pnlMain = value; }
        }

        public Button propCancelButton
        {
            get { return this.btnCancel; }
            set { this.btnCancel = value; }
        }

        public Button propNextButton
        {
            get { return this.btnNext; }
            set { this.btnNext = value; }
        }

        public Button propBackButton
        {
            get { return this.btnBack; }
            set { this.btnBack = value; }
        }
    }
}

/*
 * Controller for the proxy settings wizard page. It creates a WzdPanelPageOptProxy in the chosen
 * create mode, localizes the page's labels, and fills it from the shared proxy parameters in
 * InitData. On finish it writes the edited values back and saves them, but only if the user
 * pressed OK. Its wizard buttons are hidden and disabled; the page's own OK and Cancel events
 * arrive through GenerateEvent, which records the choice in i_IsSaveProxyInfo and asks the main
 * form to move on. Every step follows the base pattern of logging start and end and returning
 * false after reporting any exception.
 */
using System;

using BelroRa;
using NorreRa.Localize;

using NorreRa.EllerenExcept;
using NorreRa.EllerenTrace;

using NorreRa.Initialize;
using NorreRa.XmlParam;

namespace BelroRa
{
    /// <summary>
    /// プロキシ設定ウィザードページ制御クラス
    /// </summary>
    public class WzdCtrlOptionProxy : AbWzdCtrl
    {
        private string i_className = "WzdCtrlOptionProxy";

        /// <summary>
        /// Set by GenerateEvent according to which button was pressed; postProcessing saves the
        /// proxy settings only when it is true. It starts false, so finishing without OK saves
        /// nothing.
        /// </summary>
        private bool i_IsSaveProxyInfo;

        #region 定義宣言
        /// <summary>
        /// Only the numeric value is kept in i_wzCreateMode and passed on to WzdPanelPageOptProxy;
        /// def is 0.
        /// </summary>
        public enum wzCreateMode
                        {
                            def,
                            authlicense,
                            canlicense,
                            program, 
                            profile, 
                            firmware
                        };
        
        private int i_wzCreateMode;
        #endregion 定義宣言

        #region 関数宣言

        #region コンストラクター
        /// <summary>
        /// コンストラクター
        /// </summary>
        public WzdCtrlOptionProxy()
        {
            // All wizard buttons start hidden and disabled. The page is driven instead by its own
            // OK and Cancel events handled in GenerateEvent.
            wzdPnlPageNextNo = 0;
            wzdPnlPageNo = 0;

            isBackground = false;
            isLastPanel = false;
            isNextButton = false;
            isBackButton = false;
            isCancelButton = false;

            isNextBtnVisible = false;
            isBackBtnVisible = false;
            isCancelBtnVisible = false;

            // Captions are looked up in the localized literal table when the controller is
            // constructed.
            nameNextButton   = PropLocalize.propLiteral.getString("btnNext");
            nameBackButton   = PropLocalize.propLiteral.getString("btnBack");
            nameCancelButton = PropLocalize.propLiteral.getString("btnCancel");
            isDisplayBackCtrl = false;

            i_IsSaveProxyInfo = false;

            i_wzCreateMode = (int)wzCreateMode.def;
        }

        /// <summary>
        /// コンストラクター
        /// </summary>
        public WzdCtrlOptionProxy(int createMode)
        {
            // Same setup as the default constructor, except that the caller's create mode is
            // stored without being checked against the enum.
            wzdPnlPageNextNo = 0;
            wzdPnlPageNo = 0;

            isBackground = false;
            isLastPanel = false;
            isNextButton = false;
            isBackButton = false;
            isCancelButton = false;

            isNextBtnVisible = false;
            isBackBtnVisible = false;
            isCancelBtnVisible = false;

            nameNextButton   = PropLocalize.propLiteral.getString("btnNext");
            nameBackButton   = PropLocalize.propLiteral.getString("btnBack");
            nameCancelButton = PropLocalize.propLiteral.getString("btnCancel");
            isDisplayBackCtrl = false;

            i_IsSaveProxyInfo = false;
            i_wzCreateMode   = createMode;
        }
        #endregion コンストラクター

        #region setPageNo
        /// <summary>
        /// 次遷移先のページ番号を設定する。
        /// </summary>
        /// <param name="next_backNo">次遷移先ページ番号</param>
        /// <param name="myselfNo">自ページ番号</param>
        public void setPageNo(int myselfNo, int next_backNo)
        {
            this.wzdPnlPageNextNo = next_backNo;
            this.wzdPnlPageNo = myselfNo;
        }
        #endregion setPageNo

        #region createPanelPage
        /// <summary>
        /// パネルページのインスタンス作成処理
        /// </summary>
        /// <returns>true:正常 false:異常</returns>
        protected override bool createPanelPage()
        {
            bool bReturn = false;
            WzdPanelPageOptProxy panelPage = null;
            var objException = new EllerenException(i_className + "(createPanelPage)");

            try
            {
                objException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // The create mode is handed to the page constructor, and the page gets a reference
                // to this controller so it can call back into it.
                objUserControl = new WzdPanelPageOptProxy(i_wzCreateMode);
                panelPage = (WzdPanelPageOptProxy)objUserControl;

                panelPage.setWzdCtrlInstance(this);
                bReturn = true;

            }
            catch (EllerenException exc)
            {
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
        #endregion createPanelPage

        #region initPanelPage
        /// <summary>
        /// パネルページ個別処理の初期化処理
        /// </summary>
        /// <returns>true:正常 false:異常</returns>
        protected override bool initPanelPage()
        {
            bool bReturn = false;
            WzdPanelPageOptProxy panelPage = null;
            var objException = new EllerenException(i_className + "(initPanelPage)");

            try
            {
                objException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
                // If createPanelPage has not run, objUserControl is null and the first call
                // throws; the catch turns that into a false result.
                panelPage = (WzdPanelPageOptProxy)objUserControl;
                // Each label and button text comes from the literal table under a fixed key.
                panelPage.localizeGrpProxyServer(PropLocalize.propLiteral.getString("grpProxyServer"));
                panelPage.localizeRbtnUse(PropLocalize.propLiteral.getString("rbtnUse"));
                panelPage.localizeRbtnUnUse(PropLocalize.propLiteral.getString("rbtnUnUse"));
                panelPage.localizeLbAddress(PropLocalize.propLiteral.getString("laAddress"));
                panelPage.localizeLbPortNo(PropLocalize.propLiteral.getString("lbPortNo"));
                panelPage.localizeCbxAccount(PropLocalize.propLiteral.getString("cbxAccount"));
                panelPage.localizeLbUserName(PropLocalize.propLiteral.getString("lbUserName"));
                panelPage.localizeLbPasswd(PropLocalize.propLiteral.getString("lbPasswd"));
                panelPage.localizeBtnOK(PropLocalize.propLiteral.getString("btnOK"));
                panelPage.localizeBtnCancel(PropLocalize.propLiteral.getString("btnCancel"));

                bReturn = true;

            }
            catch (EllerenException exc)
            {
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
        #endregion initPanelPage

        #region preProcessing
        /// <summary>
        /// パネルページ個別処理の開始処理
        /// </summary>
        /// <returns>true:正常 false:異常</returns>
        public override bool preProcessing()
        {
            bool bReturn = false;
            WzdPanelPageOptProxy panelPage = null;
            var objException = new EllerenException(i_className + "(preProcessing)");

            try
            {
                objException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // Copies the six stored proxy parameters into the page so the user edits the
                // current settings; postProcessing copies the same six values back.
                panelPage = (WzdPanelPageOptProxy)objUserControl;
                panelPage.ProxyUse =           InitData.Instance.ParamProxyInstance.propUse;
                panelPage.AccountUse =         InitData.Instance.ParamProxyInstance.propAccount;
                panelPage.IpAddress =          InitData.Instance.ParamProxyInstance.propAddress;
                panelPage.PortNumber =         InitData.Instance.ParamProxyInstance.propPortNumber;
                panelPage.UserName =           InitData.Instance.ParamProxyInstance.propUser;
                panelPage.Password =           InitData.Instance.ParamProxyInstance.propPassword;

                bReturn = true;

            }
            catch (EllerenException exc)
            {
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
        #endregion preProcessing

        #region postProcessing
        /// <summary>
        /// パネルページ個別処理の終了処理
        /// </summary>
        /// <returns></returns>
        public override bool postProcessing()
        {
            bool bReturn = false;
            WzdPanelPageOptProxy panelPage = null;
            AbXmlParam oXml = null;
            var objException = new EllerenException(i_className + "(postProcessing)");

            try
            {
                objException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // Cancel, or no button press at all, leaves the stored parameters and the file
                // untouched, and the method still returns true.
                if(this.i_IsSaveProxyInfo == true)
                {
                    panelPage = (WzdPanelPageOptProxy)objUserControl;
                    InitData.Instance.ParamProxyInstance.propUse =          panelPage.ProxyUse;
                    InitData.Instance.ParamProxyInstance.propAccount =      panelPage.AccountUse;
                    InitData.Instance.ParamProxyInstance.propAddress =      panelPage.IpAddress;
                    InitData.Instance.ParamProxyInstance.propPortNumber =   panelPage.PortNumber;
                    InitData.Instance.ParamProxyInstance.propUser =         panelPage.UserName;
                    InitData.Instance.ParamProxyInstance.propPassword =     panelPage.Password;

                    // The shared parameter object is updated in memory first and then written out
                    // through the XML I/O instance.
                    oXml = InitData.Instance.ParamProxyInstance;
                    InitData.Instance.XmlParmIOInstance.SaveXmlParam(oXml, true);
                }

                bReturn = true;

            }
            catch (EllerenException exc)
            {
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
        #endregion postProcessing

        #region GenerateEvent
        /// <summary>
        /// 「戻る」「次へ」「閉じる」ボタン制御操作イベントインターフェイス処理
        /// GenerateEvent(int eventID, Object sender, EventArgs e)
        /// </summary>
        /// <param name="eventID">イベント識別データ</param>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        public override void GenerateEvent(int eventID, Object sender, EventArgs e)
        {
            var oException = new EllerenException(i_className + "(GenerateEvent)");

            try
            {
                oException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // Both buttons set the save flag before asking the main form to advance, so the
                // choice is already recorded when postProcessing later runs; other event IDs are
                // ignored.
                if(eventID == WzdPanelPageOptProxy.EVENTID_CLICK_BTN_OK)
                {
                    this.i_IsSaveProxyInfo = true;
                    // Needs InstanceMainForm.WzdMainFormInterrupt to be set; if it is null the
                    // call throws and the catch shows an error dialog.
                    InstanceMainForm.WzdMainFormInterrupt.doNextEvent();
                }

                else if (eventID == WzdPanelPageOptProxy.EVENTID_CLICK_BTN_CANCEL)
                {
                    this.i_IsSaveProxyInfo = false;
                    InstanceMainForm.WzdMainFormInterrupt.doNextEvent();
                }



            }
            catch (EllerenException exc)
            {
                exc.NtOutwithMode();
            }
            catch (Exception exc)
            {
                oException.SetParameter(exc.Message);
                oException.NtErrOutWithDialog();
            }
            finally
            {
                oException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return;
        }

        #endregion GenerateEvent

        #endregion 関数宣言

    }

}

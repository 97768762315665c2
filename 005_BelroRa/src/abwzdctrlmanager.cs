/*
 * Runs a multi-page wizard using two collections. One is a table of page objects keyed by page
 * number. The other is a history list whose last entry is the page on screen. create must run
 * first: it builds both collections, lets the subclass register its pages through createWzdCtrl
 * and registerWzdCtrls, then initialises each page by index. getDefaultPanelPage and
 * getNextPanelPage append to the history, and getBackPanelPage removes from its end, while
 * NowProgress is moved along the way. Most other public methods read a flag, caption or action
 * from the current page. Every method with a body except GetNowProgress logs start and end,
 * reports its own errors and returns a default instead of throwing.
 */
using System;
using System.Collections;
using System.Windows.Forms;
using NorreRa.EllerenExcept;

namespace BelroRa
{
	/// <summary>
	/// Subclasses supply createWzdCtrl and usually register pages through registerWzdCtrls.
	/// Everything else works on the shared table and history held here.
	/// </summary>
	public abstract class AbWzdCtrlManager
	{
		/// <summary>
		/// Every registered page, keyed by its propPanelPageNo. getNextPanelPage looks pages up by
		/// the number the current page names; create and getDefaultPanelPage look them up by plain
		/// integer index.
		/// </summary>
		protected Hashtable objWzdPanelPages ;
        /// <summary>
        /// Pages in the order they were shown, used as a stack: the last entry is the current page.
        /// Forward moves append to it and backward moves remove from its end.
        /// </summary>
        protected ArrayList objHistoryPanelPages ;
        /// <summary>
        /// Step counter changed only by getNextPanelPage and getBackPanelPage and read through
        /// GetNowProgress; create does not reset it.
        /// </summary>
        protected int NowProgress ;
        /// <summary>
        /// Holds the ToString text of the page most recently reached through getNextPanelPage.
        /// </summary>
        protected string NextPanelName ;

		/// <summary>
		/// Prefix for the name given to each method's EllerenException, so log and error text names
		/// this class and the method.
		/// </summary>
		private string i_className = "AbWzdCtrlManager";

        protected AbWzdCtrlManager()
		{
		}

		/// <summary>
		/// 各画面のインスタンスを生成します。
		/// 
		/// 成功/失敗を振り返り値で返します。
		/// </summary>
		/// <returns></returns>
        public virtual bool create()
		{
			// Becomes true only when the subclass registers its pages and every page then
			// initialises. Any failure is reported inside, and the caller sees only false.
			bool bRetValue = false;
			// One exception object per call carries the method name; it is both thrown on failure
			// and used for the start and end log lines.
			EllerenException ofException = new EllerenException( this.i_className + "(create)" ) ;
			
			try
			{
				// 通知：処理開始
				// IN値　　：0…処理開始、1…処理終了
				ofException.NtLogOut( NtComConst.NT_LOG_LV_STRT, "Start--->" );
				
				
				//＜MainProcessing＞
                objWzdPanelPages = new Hashtable();
                objWzdPanelPages.Clear();
                objHistoryPanelPages = new ArrayList() ;
                objHistoryPanelPages.Clear();
                
                // ---Check and Add
                if ( ! this.createWzdCtrl() )
                {
                    // createWzdCtrl is expected to fill objWzdPanelPages, which must be created
                    // above before it runs. A false return stops creation before any page is
                    // initialised.
                    ofException.SetParameter( EllerenException.OUT_MODE_ERROUT, "Cannot create PanelPage.");
                    throw ofException;
                }
                // Pages are initialised by index from 0 up to Count-1, and initWzdCtrl uses that
                // integer as the table key, so each index in that range must be a registered page
                // number. Example: pages numbered 0, 1 and 3 give Count 3; index 2 finds no page,
                // and creation fails there.
                for ( int nIdx = 0 ; nIdx < this.objWzdPanelPages.Count ; nIdx ++ )
                {
                    // The first page that fails to initialise stops the loop, so the pages after
                    // it are never initialised.
                    if ( ! this.initWzdCtrl( nIdx )  )
                    {
                        ofException.SetParameter( EllerenException.OUT_MODE_ERROUT, "Cannot create PanelPage instance.");
                        throw ofException;
                    }
                }
				
				// 処理成功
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
				ofException.SetParameter( ofEx.Message );
				// Any other exception, such as a null reference from a missing page, ends up here
				// and is shown in a dialog; the result stays false.
				ofException.NtErrOutWithDialog();
			}
			finally
			{
				// 通知：処理終了
				// IN値　　：0…処理開始、1…処理終了
				ofException.NtLogOut( NtComConst.NT_LOG_LV_STRT, "End <---" );
			}

			// 呼び出し元へ返す
			return (bRetValue);
		}

		/// <summary>
		/// Each concrete wizard creates its pages here and registers them. Returning false makes
		/// create fail.
		/// </summary>
		protected abstract bool createWzdCtrl() ;

		/// <summary>
		/// ウィザードのパネルを初期化します
		/// </summary>
		/// <param name="idPanelPage">パネルの番号</param>
		/// <returns>成功/失敗</returns>
		protected bool initWzdCtrl( int idPanelPage)
		{
			// Looks up the page stored under idPanelPage and runs that page's own initialisation.
			bool bRetValue = false;
            AbWzdCtrl objWzdCtrl;
			EllerenException ofException = new EllerenException( this.i_className + "(initWzdCtrl)" ) ;
			
			try
			{
				// 通知：処理開始
				// IN値　　：0…処理開始、1…処理終了
				ofException.NtLogOut( NtComConst.NT_LOG_LV_STRT, "Start--->" );
				
				
				//＜MainProcessing＞

                objWzdCtrl = (AbWzdCtrl)this.objWzdPanelPages[idPanelPage];
                // If no page has that key, the indexer gives null and this call throws; the
                // general catch reports it, and false is returned.
                if ( ! objWzdCtrl.initWzdCtrl() )
                {
                    ofException.SetParameter( EllerenException.OUT_MODE_ERROUT, "Cannot create PanelPage instance.");
                    throw ofException;
                }

                // Reached only when the page itself reports success.
                bRetValue = true ;
			} 
			catch (EllerenException ofEllerenEx)
			{
				// システム例外　or　致命的なエラー
				ofEllerenEx.NtOutwithMode();
			}
			catch (Exception ofEx)
			{
				// 致命的なエラー
				ofException.SetParameter( ofEx.Message );
				ofException.NtErrOutWithDialog();
			}
			finally
			{
				// 通知：処理終了
				// IN値　　：0…処理開始、1…処理終了
				ofException.NtLogOut( NtComConst.NT_LOG_LV_STRT, "End <---" );
			}
			// 呼び出し元へ返す
			return (bRetValue);
		}

        /// <summary>
        /// ウィザードのパネルのインスタンスを登録します。
        /// </summary>
        /// <returns></returns>
        protected virtual bool registerWzdCtrls( AbWzdCtrl pnlObj)
		{
			// Adds one page under its propPanelPageNo. The table exists only after create has
			// started, so registration belongs inside createWzdCtrl.
			bool bRetValue = false;
			EllerenException ofException = new EllerenException( this.i_className + "(registerWzdCtrls)" ) ;
			
			try
			{
				// 通知：処理開始
				// IN値　　：0…処理開始、1…処理終了
				ofException.NtLogOut( NtComConst.NT_LOG_LV_STRT, "Start--->" );
				
				
				//＜MainProcessing＞

                if ( pnlObj == null ) 
				{
					ofException.SetParameter( EllerenException.OUT_MODE_ERROUT, "Panel instance is null");
					throw ofException ;
				}
                // Hashtable.Add throws when the key is already present. A second page with the
                // same number is therefore reported as an error and gets false.
                this.objWzdPanelPages.Add(pnlObj.propPanelPageNo, pnlObj);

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
				ofException.SetParameter( ofEx.Message );
				ofException.NtErrOutWithDialog();
			}
			finally
			{
				// 通知：処理終了
				// IN値　　：0…処理開始、1…処理終了
				ofException.NtLogOut( NtComConst.NT_LOG_LV_STRT, "End <---" );
			}
			return ( bRetValue ) ;
        }

        public virtual bool preProcessing()
        {
            bool bRetValue = false;
            AbWzdCtrl objWzdCtrl;
            string strMessage = null;
            EllerenException ofException = new EllerenException(this.i_className + "(preProcessing)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");


                // 処理
                objWzdCtrl = this.getCurrentPanelPage();
                // Asks the page on top of the history to run its pre-processing. A false from the
                // page becomes an error message that carries the page number.
                if (!objWzdCtrl.preProcessing())
                {
                    strMessage = string.Format("Error:Pre-Processing. Panel No. {0}.", objWzdCtrl.propPanelPageNo);
                    ofException.SetParameter( EllerenException.OUT_MODE_ERROUT, strMessage);
                    throw ofException;
                }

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
            return (bRetValue);
        }

        public virtual bool postProcessing()
        {
            bool bRetValue = false;
            AbWzdCtrl objWzdCtrl;
            string strMessage = null;
            EllerenException ofException = new EllerenException(this.i_className + "(postProcessing)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");


                // 処理
                objWzdCtrl = this.getCurrentPanelPage();
                // Same pattern as preProcessing, calling the current page's post-processing
                // instead.
                if (!objWzdCtrl.postProcessing())
                {
                    strMessage = string.Format("Error:Post-Processing. Panel No. {0}.", objWzdCtrl.propPanelPageNo);
                    ofException.SetParameter( EllerenException.OUT_MODE_ERROUT, strMessage);
                    throw ofException;
                }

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
            return (bRetValue);
        }

        public virtual bool RestorationPanelPage()
        {
            AbWzdCtrl objWzdCtrl;
            bool bRetValue = false;
            string strMessage = null;
            
            EllerenException ofException = new EllerenException(this.i_className + "(RestorationPanelPage)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");


                // 処理内容
                objWzdCtrl = this.getCurrentPanelPage() ;
                // Asks the current page to restore itself. A false answer is reported with the
                // page number and returns false.
                if ( ! objWzdCtrl.RestorationPanelPage() )
                {
                    strMessage = string.Format("Error:Restration. Panel No. {0}.",objWzdCtrl.propPanelPageNo);
                     ofException.SetParameter( EllerenException.OUT_MODE_ERROUT, strMessage);
                    throw ofException;
                }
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
            return ( bRetValue ) ;
        }
    
        /// <summary>
        /// メソッド名：getDefaultPanelPage
        /// 機　能：初期画面の取得
        /// IN    ：なし
        /// RET    ：初期画面
        /// </summary>
        virtual public UserControl getDefaultPanelPage()
        {
            // Starts the history with the page stored under key 0 and returns that page's control.
            // It appends to the history rather than replacing it.
            AbWzdCtrl objWzdCtrl;
            UserControl ucRet = null;
            EllerenException ofException = new EllerenException(this.i_className + "(getDefaultPanelPage)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
                //＜MainProcessing＞
                objWzdCtrl = (AbWzdCtrl)objWzdPanelPages[0];
                // The page is recorded before its control is fetched, so getCurrentPanelPage
                // already returns it when the caller refreshes the buttons.
                this.recordPanelPage(objWzdCtrl);

                //画面を取得する。
                ucRet = objWzdCtrl.getPanelPageInstance();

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
            // 呼び出し元へ返す
            return ucRet;
        }

        public virtual UserControl getRedisplayPanelPage()
        {
            // Chooses which control to show again for the current page, either the page's own
            // control or an earlier one.
            AbWzdCtrl objWzdCtrl;
            UserControl ucRet = null;
            EllerenException ofException = new EllerenException(this.i_className + "(getRedisplayPanelPage)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容
                objWzdCtrl = this.getCurrentPanelPage();
                // A page with propIsDisplayBackCtrl false is not shown again. getBackPanelPage
                // steps back to the nearest page that has the flag, which changes the history and
                // NowProgress.
                if( ! objWzdCtrl.propIsDisplayBackCtrl )
                {
                    ucRet = this.getBackPanelPage();
                }
                else
                {
                    // Otherwise the current page's own control is returned, and the history stays
                    // unchanged.
                    ucRet = objWzdCtrl.getPanelPageInstance() ;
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
            // 呼び出し元へ返す
            return ucRet;
        }

        /// <summary>
        /// 次へ画面の画面を取得
        /// </summary>
        /// <returns>画面</returns>
        virtual public UserControl getNextPanelPage()
        {
            // Follows the link the current page names in propNextPanelPageNo, records the target
            // as current and returns its control.
            AbWzdCtrl objCurrentWzdCtrl, objNewWzdCtrl;
            UserControl ucRet = null ;
            EllerenException ofException = new EllerenException(this.i_className + "(getNextPanelPage)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // ＜MainProcessing＞
                // 現在の画面を取得。
                objCurrentWzdCtrl = this.getCurrentPanelPage() ;
                //次の画面を取得する。
                objNewWzdCtrl = (AbWzdCtrl)this.objWzdPanelPages[objCurrentWzdCtrl.propNextPanelPageNo];
                // A number with no registered page gives null from the indexer. This check reports
                // that broken link before NowProgress or the history changes.
                if( objNewWzdCtrl == null )
                {
                    ofException.SetParameter( EllerenException.OUT_MODE_ERROUT, "Not get next panel.");
                    throw ofException;
                }
                // Net effect on NowProgress depends on the target page. Target 2 leaves it
                // unchanged; target 0 adds one and then takes it back; any other target adds one.
                // Example: starting from 3, going to page 5 gives 4, while going to page 2 or page
                // 0 keeps 3.
                if (objCurrentWzdCtrl.propNextPanelPageNo != 2)
                {
                    NowProgress = NowProgress + 1;
                }
                if (objCurrentWzdCtrl.propNextPanelPageNo == 0)
                {
                    NowProgress = NowProgress - 1;
                }

                NextPanelName = objNewWzdCtrl.ToString();

                // The target is appended before its control is fetched, so it is the current page
                // for all later flag and caption reads.
                this.recordPanelPage(objNewWzdCtrl);

                //画面を取得する。
                ucRet = objNewWzdCtrl.getPanelPageInstance();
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

            // 呼び出し元へ返す
            return ucRet;
        }

        /// <summary>
        /// 前へ画面の画面を取得
        /// </summary>
        /// <returns>画面</returns>
        virtual public UserControl getBackPanelPage()
        {
            // Starts null, so if the history is empty after the first removal, the dereference
            // after the loop throws and the method returns null.
            AbWzdCtrl objWzdCtrl = null;
            UserControl ucRet = null ;
            EllerenException ofException = new EllerenException(this.i_className + "(getBackPanelPage)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // ＜MainProcessing＞

                // 保存した前の画面を削除する
                this.removeLastRecordPanelPage() ;
                // The first removal drops the page now on screen and takes one step off
                // NowProgress.
                this.NowProgress = this.NowProgress - 1;

                // 一時保存の画面を取得
                while (this.objHistoryPanelPages.Count != 0)
                {
                    // Walks back past pages whose propIsDisplayBackCtrl is false, removing each
                    // one and taking one more from NowProgress, until a flagged page is on top.
                    // Example: history A, B, C with C on screen and B unflagged. C is removed,
                    // then B, leaving A current and NowProgress lower by 2. If the loop empties
                    // the history, objWzdCtrl still refers to the last page it removed, and that
                    // page's control is returned.
                    objWzdCtrl = this.getCurrentPanelPage();
                    // A flagged page stays in the history and becomes the current page.
                    if (objWzdCtrl.propIsDisplayBackCtrl)
                    {
                        break;
                    }
                    this.removeLastRecordPanelPage();
                    this.NowProgress = this.NowProgress - 1;
                }

                // 一時保存の画面が取得できます
                ucRet = objWzdCtrl.getPanelPageInstance() ;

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
            // 呼び出し元へ返す
            return ucRet;

        }

        public virtual bool IsFirstPanelPage()
        {
            // True when the history holds at most one entry, so an empty history also counts as
            // the first page.
            bool bRetValue = true ;
            EllerenException ofException = new EllerenException(this.i_className + "(IsFirstPanelPage)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容
                if (this.objHistoryPanelPages.Count <= 1)
                {
                    bRetValue = true ;
                }
                else 
                {
                    bRetValue = false;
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
        public virtual bool IsLastPanelPages()
        {
            // Starts true, so when the current page cannot be read, the error is reported and
            // callers such as IsFinish treat the wizard as being on its last page.
            bool bRetValue = true ;

            EllerenException ofException = new EllerenException(this.i_className + "(IsLastPanelPages)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容
                bRetValue = this.getCurrentPanelPage().propIsLastPanel ;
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

        public virtual bool IsProcBackground()
        {
            // Starts false and otherwise passes on the current page's IsProcBackgound answer.
            bool bRetValue = false ;
  
            EllerenException ofException = new EllerenException(this.i_className + "(IsProcBackground)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容
                bRetValue = this.getCurrentPanelPage().IsProcBackgound() ;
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
        
        public virtual bool IsNextButton()
        {
            // Starts true, so a failed read of the current page leaves the Next button visible.
            bool bRetValue = true ;

            EllerenException ofException = new EllerenException(this.i_className + "(IsNextButton)");
            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容
                bRetValue = this.getCurrentPanelPage().propIsNextButton ;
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

        public virtual bool IsBackButton()
        {
            // Starts true, so the Back button stays visible when the current page cannot be read.
            bool bRetValue = true ;

            EllerenException ofException = new EllerenException(this.i_className + "(IsBackButton)");
            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容
                bRetValue = this.getCurrentPanelPage().propIsBackButton ;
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

        public virtual bool IsCancelButton()
        {
            // Starts true, so the Cancel button stays visible when the current page cannot be
            // read.
            bool bRetValue = true ;

            EllerenException ofException = new EllerenException(this.i_className + "(IsCancelButton)");
            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容
                bRetValue = this.getCurrentPanelPage().propIsCancelButton ;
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

        public virtual bool IsNextButtonEnabled()
        {
            // The three enabled-state queries also start true, so a failed read leaves the button
            // enabled.
            bool bRetValue = true ;

            EllerenException ofException = new EllerenException(this.i_className + "(IsNextButtonEnabled)");
            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容
                bRetValue = this.getCurrentPanelPage().propIsNextButtonEnabled;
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
            return (bRetValue);

        }

        public virtual bool IsBackButtonEnabled()
        {
            bool bRetValue = true ;

            EllerenException ofException = new EllerenException(this.i_className + "(IsBackButtonEnabled)");
            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容
                bRetValue = this.getCurrentPanelPage().propIsBackButtonEnabled;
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
            return (bRetValue);

        }

        public virtual bool IsCancelButtonEnabled()
        {
            bool bRetValue = true ;

            EllerenException ofException = new EllerenException(this.i_className + "(IsCancelButtonEnabled)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容
                bRetValue = this.getCurrentPanelPage().propIsCancelButtonEnabled;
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
            return (bRetValue);

        }


        #region ＜保存機能のメソッド＞

        /// <summary>
        /// 表示された画面を保存
        /// </summary>
        /// <param name="displayedWzdCtrl">画面のオブジェクト</param>
        protected virtual void recordPanelPage(AbWzdCtrl displayedWzdCtrl)
        {
            // Appends to the end of the history, which makes this page the one every
            // getCurrentPanelPage call returns.
            EllerenException ofException = new EllerenException(this.i_className + "(recordPanelPage)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容
                this.objHistoryPanelPages.Add(displayedWzdCtrl);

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
        /// 最後の画面の連番を削除
        /// </summary>
        protected virtual void removeLastRecordPanelPage()
        {

            // Removes the last history entry, which is the current page.
            int nNowPageIdx = 0;
            EllerenException ofException = new EllerenException(this.i_className + "(removeLastRecordPanelPage)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容
                nNowPageIdx = this.objHistoryPanelPages.Count;
                // On an empty history the index is -1 and RemoveAt throws. The error is reported
                // here and not passed on, so callers carry on.
                this.objHistoryPanelPages.RemoveAt(nNowPageIdx-1);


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
        /// 現在の画面を取得
        /// </summary>
        /// <returns>画面のオブジェクト</returns>
        protected virtual AbWzdCtrl getCurrentPanelPage()
        {
            // Reads the last history entry without removing it.
            int nNowPageIdx = 0 ;
            AbWzdCtrl objWzdCtrl = null;
            EllerenException ofException = new EllerenException(this.i_className + "(getCurrentPanelPage)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                //＜MainProcessing＞
                //現在の表示画面を取得
                nNowPageIdx = this.objHistoryPanelPages.Count;
                // On an empty history the index is -1 and this throws; the error is reported and
                // null is returned. Callers that dereference the result then fail in turn and
                // return their own defaults.
                objWzdCtrl = (AbWzdCtrl)this.objHistoryPanelPages[nNowPageIdx - 1];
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
            return (objWzdCtrl);
        }

        public virtual void changeButtonDisplay()
        {
            // Runs the current page's changeFormButtun. AbWzdMainFormCtrl calls this after moving
            // forward and before it reads the button settings.
            EllerenException ofException = new EllerenException(this.i_className + "(changeButtonDisplay)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容
                this.getCurrentPanelPage().changeFormButtun();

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
        #endregion

        public virtual string getBackButtonName()
        {
            // Caption for the Back button from the current page; it stays empty when that page
            // cannot be read.
            string strBackButtonName = "";
            EllerenException ofException = new EllerenException(this.i_className + "(getBackButtonName)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容
                strBackButtonName = this.getCurrentPanelPage().propNameBackButton;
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
            return (strBackButtonName) ;

        }

        public virtual string getNextButtonName()
        {
            // Caption for the Next button, with the same empty fallback.
            string strNextButtonName = "";
            EllerenException ofException = new EllerenException(this.i_className + "(getNextButtonName)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容
                strNextButtonName = this.getCurrentPanelPage().propNameNextButton;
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
            return (strNextButtonName);

        }

        public virtual string getCancelButtonName()
        {
            // Caption for the Cancel button, with the same empty fallback.
            string strCancelButtonName = "";
            EllerenException ofException = new EllerenException(this.i_className + "(getCancelButtonName)");

            try
            {
                // 通知：処理開始
                // IN値　　：0…処理開始、1…処理終了
                ofException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 処理内容
                strCancelButtonName = this.getCurrentPanelPage().propNameCancelButton;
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
            return (strCancelButtonName);

        }

        public virtual int GetNowProgress()
        {
            // Returns the counter directly, without the logging and error handling the other
            // members use.
            return this.NowProgress;
        }
    }
}

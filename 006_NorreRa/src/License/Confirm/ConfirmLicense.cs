/*
 * Decides whether this machine holds a license by turning each local network adapter's MAC address
 * into a key and matching the keys against the cancel keys stored for propRipPrn, propRipCut and
 * propCopyCat. IsLicense gives a yes/no answer. CheckLicenseApp sorts the state into an
 * APP_LICENSE_* mode and may show message boxes. Both read the stored auth mode through
 * CodeCtrl.CodeString, build the key list with _Encrypt, compare keys and auth dates, and use
 * _isExpired for the trial period. _IsConfirmLicenseMode reads the shared InitData singleton,
 * which decides whether dialogs are shown.
 */
namespace NorreRa.License.Confirm
{
    using System;
    using System.Collections.Generic;
    using System.Windows.Forms;
    using NorreRa.Code;
    using NorreRa.ComConst;
    using NorreRa.Initialize;
    using NorreRa.Network.WinNetworkCtrl;
    using NorreRa.NtLogDll;
    using NorreRa.EllerenExcept;
    using NorreRa.Localize;
    using NorreRa.Properties.Resource;
 
    public class ConfirmLicense
    {
        /** * クラス名 */
        private string i_className = "ConfirmLicense";

        /** <summary>
         * Confirm License
         * </summary>
         */
        public ConfirmLicense()
        {
        }

        /** <summary>
         * Confirm License 
         * </summary>
         * <returns>
         * LICENSE_STATUS_OK       自所 true
         * LICENSE_STATUS_ERROR    他所 false
         * </returns>
         */
        public bool IsLicense()
        {

           // Stays false unless every check below passes; any caught exception also leaves it
           // false.
           bool ls = false;

            // Created before the try so that it serves as the logger for the Start/End lines and
            // as the error reporter in the catch blocks.
            EllerenException me = new EllerenException(this.i_className + "(IsLicense)");

            try
            {
                me.NtLogOut(1, "Start--->");

                /*
                 * 0x00      lib authenticating
                 * 0x01      lib authenticated (cure)
                 * 0x02      lib authenticated (unused)
                 */
                string ast;

                // The stored auth mode is passed through CodeString with the first argument false,
                // and the resulting string must be numeric. Otherwise Convert.ToInt32 throws, the
                // general catch handles it, and the method returns false.
                CodeCtrl.CodeString(false, (int)AbComConst.CODE_FLG3_PARAM, PropResource.propCopyCat.propAuthMode, out ast);

                int auth_st = Convert.ToInt32(ast);

                // Any status other than LICENSE_STATUS_OK returns false without reading adapters
                // or keys.
                if (auth_st == AbComConst.LICENSE_STATUS_OK)
                {
                    string authMkey = PropResource.propRipPrn.propCancelKey;
                    string authNkey = PropResource.propRipCut.propCancelKey;
                    string authCopyCatKey = PropResource.propCopyCat.propCancelKey;

                    /*
                     * MAC取得
                     */
                    WinNetworkCtrl network = new WinNetworkCtrl();
                    // One entry per adapter as reported by WinNetworkCtrl; only the keys derived
                    // from these addresses are compared, never the raw addresses.
                    List<string> lists = network.MacAddressList;
                    /*
                     * パラメータ格納した設定ファイルから toMacAdress() 取得
                     * 復号（割り振り）
                     */
                    List<string> keys = this._Encrypt(lists);
                    // An empty key list (no adapters, or every conversion failed) returns false.
                    if (keys.Count > 0)
                    {
                          // Each of the three stored cancel keys must be produced by some adapter,
                          // not necessarily the same one, and CopyCat and RipPrn must carry the
                          // same auth date.
                          if ((keys.Exists(x => x.Equals(authMkey)))
                           && (keys.Exists(x => x.Equals(authNkey)))
                           && (keys.Exists(x => x.Equals(authCopyCatKey)))
                           && (PropResource.propCopyCat.propAuthDate.CompareTo(PropResource.propRipPrn.propAuthDate) == 0))
                        {
                            /*
                             * （試用版）期限チェック
                             */
                            if ((PropResource.propCopyCat.propExpityDate != PropResource.propResourceDef.propExpityDate) &&
                                (PropResource.propCopyCat.propUsageDate != PropResource.propResourceDef.propUsageDate))
                            {
                                // Both CopyCat trial dates differ from the resource defaults, so a
                                // trial period is set and today must fall inside it.
                                if (!this._isExpired())
                                {
                                    ls = true;
                                }
                            }
                            else
                            {
                                // When either trial date still equals its default, no period is
                                // applied and the license is accepted.
                                ls = true;
                                string sMsg = string.Format("IsLicense true");
                                me.NtLogOut(1, sMsg);
                            }
                        }
                    }
                }
            }
            catch (EllerenException me1) 
            {
                // Framework exceptions are written through their own output mode, and ls stays
                // false.
                me1.NtOutwithMode();
            }
            catch (Exception e2)
            {
                me.SetParameter(e2.Message);
                // Any other exception is reported with a dialog, so a failing IsLicense can wait
                // on the user before returning false.
                me.NtErrOutWithDialog();
            }
            finally
            {
                // Runs on every path, so each Start line is paired with an End line.
                me.NtLogOut(1, "End <---");
            }

            return ls;
        }
        /** <summary>
             * *ライセンス認証チェック
             * */
        /** <returns>0:OK</returns>
         * 
         */
        public int CheckLicenseApp()
        {
            /*
             * ライセンス認証済み
             * （且つ、 ライセンス認証解除）  
             */
            String sMsg;
            String sMessage;
            // Remains APP_LICENSE_ERROR only when a non-EllerenException escapes. Thrown
            // EllerenExceptions are mapped to an authenticating mode in the first catch.
            int licenseMode = AbComConst.APP_LICENSE_ERROR;

            EllerenException me = new EllerenException(this.i_className + "(CheckLicenseApp)");

            try
            {
                me.NtLogOut(1, "Start--->");

                /*
                 * 0x00      lib authenticating
                 * 0x01      lib authenticated (cure)
                 * 0x02      lib authenticated (unused)
                 */
                string ast;
                // The auth mode is converted in the same way as in IsLicense; a non-numeric result
                // throws into the general catch and gives APP_LICENSE_ERROR.
                CodeCtrl.CodeString(false, (int)AbComConst.CODE_FLG3_PARAM, PropResource.propCopyCat.propAuthMode, out ast);

                int auth_st = Convert.ToInt32(ast);

                // Any status other than LICENSE_STATUS_OK skips all key checks and reaches the
                // final else, which returns APP_LICENSE_AUTHENTICATING.
                if (auth_st == AbComConst.LICENSE_STATUS_OK)
                {
                    string authMkey = PropResource.propRipPrn.propCancelKey;
                    string authNkey = PropResource.propRipCut.propCancelKey;
                    string authCopyCatKey = PropResource.propCopyCat.propCancelKey;

                    /*
                     * MAC取得
                     */
                    WinNetworkCtrl network = new WinNetworkCtrl();
                    List<string> listMac = network.MacAddressList;
                    /*
                     * パラメータ格納した設定ファイルから toMacAdress() 取得
                     * 復号(割り振り）
                     */
                    List<string> keys = this._Encrypt(listMac);
                    // Unlike IsLicense, an empty key list is an error here. The throw is caught
                    // below and turned into an authenticating mode.
                    if (keys.Count <= 0)
                    {
                        me.SetParameter(EllerenException.OUT_MODE_ERROUT, "Get error(physical adress[nic])");
                        throw me; 
                    }

                    /*
                     * 同一が見つかったか
                     */
                    bool ismkey = false;
                    // A null or empty stored key counts as not found, and the list is not searched
                    // for it.
                    if (!(String.IsNullOrEmpty(authMkey)))
                    {
                        if(keys.Exists(x => x.Equals(authMkey)))
                        {
                            ismkey = true;
                        }
                    }
                    bool isnkey = false;
                    if (!(String.IsNullOrEmpty(authNkey)))
                    {
                        if(keys.Exists(x => x.Equals(authNkey)))
                        {
                            isnkey = true;
                        }
                    }
                    bool iscckey = false;
                    if (!(String.IsNullOrEmpty(authCopyCatKey)))
                    {
                        if(keys.Exists(x => x.Equals(authCopyCatKey)))
                        {
                            iscckey = true;
                        }
                    }

                    /*
                     * ライセンス認証の存在チェック
                     */
                    bool isRip_CopyCat = false;
                    // Equal CopyCat and RipPrn auth dates choose the later branches; different
                    // dates choose the first branch.
                    if (PropResource.propCopyCat.propAuthDate.CompareTo(PropResource.propRipPrn.propAuthDate) == 0)
                    {
                        isRip_CopyCat = true;
                    }

                    // Dates differ. No key matched leads to CANCELLING, and only a CopyCat match
                    // leads to AUTHENTICATING. A RipPrn or RipCut match without CopyCat is an
                    // error. Example: only the CopyCat key matched and RipPrn's auth date is still
                    // the default, so the result is APP_LICENSE_AUTHENTICATING, or
                    // RE_AUTHENTICATING in confirmation mode.
                    if (!isRip_CopyCat)
                    {
                        /* !Rip && !Cut   ---> License Cancel         **/
                        /* !Rip && !Cut   ---> License Cancel(other)  **/
                        if ((!ismkey && !isnkey) && !iscckey)
                        {
                            /*
                             * *Ripn Parameter のみを格納 *
                             */
                            if (PropResource.propRipPrn.propAuthDate != PropResource.propResourceDef.propAuthDate)
                            {
                                //-(Error) -
                                sMsg = string.Format("checked status (Error) - system consistency(0)");
                                // In both sub-branches, a RipPrn auth date that differs from the
                                // default is a consistency error. The throw goes to the local
                                // catch, which returns an authenticating mode rather than
                                // APP_LICENSE_ERROR.
                                me.SetParameter(EllerenException.OUT_MODE_ERROUT, sMsg);
                                throw me;
                            }
                            //-(License Cancel)-
                            sMsg = string.Format("checked status (License Cancelling) - (0)");
                            // The result is APP_LICENSE_CANCELLING in either mode; the mode only
                            // decides whether the WLISE:001 dialog appears. A '\n' character is
                            // the format argument for that message.
                            me.NtLogOut(1, sMsg);


                            /* Mode :: AC_Connector => Start (same Console client[elleren] ) */
                            if (!this._IsConfirmLicenseMode())
                            {
                                /* 0:メッセージ数  , 1:改行文字列 */
                                sMessage = string.Format(PropLocalize.propMessage.getString("WLISE:001"),
                                                                                                    (char)'\n');
                                MessageBox.Show(sMessage, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                            }
                            /* <= End*/

                            licenseMode = AbComConst.APP_LICENSE_CANCELLING;

                        }
                        else if (iscckey)
                        {
                          /* CAT表記 テスト版ライセンス認証 => ライセンス認証中タブレット **/

                            /*
                            * *Ripn Parameter のみを格納 *
                            */
                            if (PropResource.propRipPrn.propAuthDate != PropResource.propResourceDef.propAuthDate)
                            {
                                //-(Error) -
                                sMsg = string.Format("checked status (Error) - system consistency(1)");
                                me.SetParameter(EllerenException.OUT_MODE_ERROUT, sMsg);
                                throw me;
                            }
                            //-(License Authenticating)-
                            sMsg = string.Format("checked status (License Authenticating) - prn = def");
                            me.NtLogOut(1, sMsg);

                            /* Mode :: AC_Connector => Start (same Console client[elleren] ) */

                            if (!this._IsConfirmLicenseMode())
                            {
                                sMessage = string.Format(PropLocalize.propMessage.getString("WLISE:004"));
                                MessageBox.Show(sMessage, "",
                                    MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                                // Here the mode also changes the result: outside confirmation mode
                                // the WLISE:004 dialog is shown and the result is AUTHENTICATING.
                                licenseMode = AbComConst.APP_LICENSE_AUTHENTICATING;
                            }
                            else
                            {
                                // Confirmation mode shows no dialog and reports RE_AUTHENTICATING.
                                licenseMode = AbComConst.APP_LICENSE_RE_AUTHENTICATING;
                            }
                            /* <= End*/
                        }
                        else
                        {
                            //-(Error) -
                            sMsg = string.Format("checked status (Error) - system consistency(2)");
                            // Reached when the RipPrn or RipCut key matched but the CopyCat key
                            // did not, while the auth dates differ.
                            me.SetParameter(EllerenException.OUT_MODE_ERROUT, sMsg);
                            throw me;
                        }
                    }
                    else if (iscckey == false)
                    {
                        //-(License Cancel)-
                        if (!ismkey && !isnkey)
                        {
                            //-(CancelRipCut) -
                            sMsg = string.Format("checked status (License Cancelling)  - (1)");
                            // Equal auth dates but no CopyCat match: cancelling only if neither
                            // the RipPrn nor the RipCut key matched. A single match falls to error
                            // (3).
                            me.NtLogOut(1, sMsg);
                            /*
                             * Mode :: AC_Connector => Start (same Console client[elleren] )
                             */
                            if (!this._IsConfirmLicenseMode())
                            {
                                /* 0:メッセージ数  , 1:改行文字列 */
                                sMessage = string.Format(PropLocalize.propMessage.getString("WLISE:001"),
                                                                                                    (char)'\n');
                                MessageBox.Show(sMessage, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                            }
                            /*
                             * <= End
                             */
                            licenseMode = AbComConst.APP_LICENSE_CANCELLING;
                        }
                        else
                        {
                            //-(Error) -
                            sMsg = string.Format("checked status (Error) - system consistency(3)");
                            me.SetParameter(EllerenException.OUT_MODE_ERROUT, sMsg);
                            throw me;
                        }
                    }
                    else if (ismkey && isnkey)
                    {
                        /*
                         * *Ripn Rip Cut Parameter を格納
                         */
                        if ((PropResource.propCopyCat.propExpityDate != PropResource.propResourceDef.propExpityDate) &&
                                (PropResource.propCopyCat.propUsageDate != PropResource.propResourceDef.propUsageDate) &&
                                (this._isExpired()))
                        {
                            // All three keys matched and the dates are equal. Because of
                            // short-circuit &&, _isExpired runs only when both trial dates differ
                            // from their defaults. An expired trial outside confirmation mode
                            // shows WLISE:015 with the converted serial key, then WLISE:016 on a
                            // new line.
                            if (!this._IsConfirmLicenseMode())
                            {
                                string serialKey = "";
                                CodeCtrl.CodeString(false, (int)AbComConst.CODE_FLG3_PARAM, PropResource.propCopyCat.propSerialKey, out serialKey);
                                sMessage = string.Format(PropLocalize.propMessage.getString("WLISE:015"),
                                                                   serialKey);
                                sMessage = sMessage + "\n".ToString() + PropLocalize.propMessage.getString("WLISE:016");

                                MessageBox.Show(sMessage, "", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                            }
                        }
                        else
                        {
                            sMsg = string.Format("checked status (License Cancelling)  - (2)");
                            me.NtLogOut(1, sMsg);
                        }

                        // Set after both branches, so an expired trial and a current one both end
                        // as APP_LICENSE_CANCELLING.
                        licenseMode = AbComConst.APP_LICENSE_CANCELLING;
                    }
                    else
                    {
                        //-(Error) -
                        sMsg = string.Format("checked status (Error) - system consistency(4)");
                        // Reached when the dates are equal and CopyCat matched, but only one of
                        // the RipPrn and RipCut keys matched.
                        me.SetParameter(EllerenException.OUT_MODE_ERROUT, sMsg);
                        throw me;
                    }
                }
                else
                {
                    me.NtLogOut(1, "checked status (License Authenticating)");
                    // Not yet authenticated: no dialog, no key checks.
                    licenseMode = AbComConst.APP_LICENSE_AUTHENTICATING;
                }
            }
            catch (EllerenException me1)
            {
                // Every EllerenException thrown in the try ends here, including the empty key list
                // and the consistency errors. After logging, the result becomes AUTHENTICATING
                // with the WLISE:004 dialog, or RE_AUTHENTICATING in confirmation mode.
                me1.NtOutwithMode();
                /* AC Connector or CopyCat client_console Licence */
                if (!this._IsConfirmLicenseMode())
                {
                    sMessage = string.Format(PropLocalize.propMessage.getString("WLISE:004"));
                    MessageBox.Show(sMessage, "",
                        MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                    licenseMode = AbComConst.APP_LICENSE_AUTHENTICATING;
                }
                else
                {
                    licenseMode = AbComConst.APP_LICENSE_RE_AUTHENTICATING;
                }
            }
            catch (Exception e2)
            {
                // Other exceptions show an error dialog and leave APP_LICENSE_ERROR.
                me.SetParameter(e2.Message);
                me.NtErrOutWithDialog();
            }
            finally
            {
                me.NtLogOut(1, "End <---");
            }

            return licenseMode;
        }
        /* -------------------------------------------------------------------*/
        /* @brief  Encrypt
         * 
         * @param lists MACアドレス一覧
         * @return 変換したキー一覧
         * 
         * */
        private List<string> _Encrypt(List<string> lists)
        {
            EllerenException me = new EllerenException(this.i_className + "(_Encrypt)");
            // Writes each step to the debug log channel; derived keys appear only as **** or as
            // empty, so the log shows whether they exist but not their values.
            Action<string> NTLogPut = (message) =>
            {
                NtLogDllCtrl.WebClientMsgLogW((Int32)AbComConst.ZENRAVIK_DEBUG_COM, (string)message,
                System.Reflection.MethodBase.GetCurrentMethod().Name, 0x00, (IntPtr)0);
            };

            
            // The list is created inside the try; an exception during the loop returns the keys
            // gathered so far. A null input makes foreach throw, which is caught, and an empty
            // list is returned.
            List<string> keys = null;

            try
            {
                me.NtLogOut(1, "Start--->");

                keys = new List<string>();
                foreach (string macAdress in lists)
                {
                    NTLogPut(string.Format("MacAdress={0}(nic)", macAdress));

                    string key1;
                    // Two-stage conversion: the MAC address is turned into key1 with
                    // CODE_FLG2_KEY, then key1 into key2 with CODE_FLG3_PARAM. Only key2 is kept
                    // and compared with the stored cancel keys.
                    bool ret = CodeCtrl.CodeString(true, (int)AbComConst.CODE_FLG2_KEY, macAdress, out key1);
                    NTLogPut(string.Format("cancelkey={0}(nic)", String.IsNullOrEmpty(key1) ? "" : "****"));
                    // An adapter is skipped if either stage fails or gives an empty value. The
                    // result therefore never holds null or empty entries and can be shorter than
                    // lists.
                    if (ret && (!(String.IsNullOrEmpty(key1))))
                    {
                        string key2;
                        ret = CodeCtrl.CodeString(true, (int)AbComConst.CODE_FLG3_PARAM, key1, out key2);
                        NTLogPut(string.Format("parameter={0}(nic)", String.IsNullOrEmpty(key2) ? "" : "****"));
                        if (ret && (!(String.IsNullOrEmpty(key2))))
                        {
                             keys.Add(key2);
                        }
                    }
                }
            }
            catch (EllerenException me1)
            {
                me1.NtOutwithMode();
            }
            catch (Exception e2)
            {
                me.SetParameter(e2.Message);
                me.NtErrOutWithDialog();
            }
            finally
            {
                me.NtLogOut(1, "End <---");
            }

            return keys;
        }
        /* -------------------------------------------------------------------*/
        /* @brief  _IsConfirmLicenseMode
         * 
         * @param 
         * @return true :: ライセンス確認モード
         * 
         * */
        private bool _IsConfirmLicenseMode()
        {
            bool ret = false;
            // The null check comes first because CompareTo is called on the mode string. CompareTo
            // is culture-sensitive, and only a result of 0 counts as confirmation mode.
            if (  (InitData.Instance.ModeElleren != null)
                &&(InitData.Instance.ModeElleren.CompareTo(AbComConst.MODE_CONFIRMLICENSE)==0) )
            {
                ret = true;
            }
            return ret;
        }
        /* 期限チェック 
         * 
         *  True  :: 期限が過ぎている
         *  False :: 期限内
         */
        private bool _isExpired()
        {
            /* 現在の設定日を取得 */
            DateTime cDate = DateTime.Now;
            // yyyyMMdd puts year, month and day in fixed-width order, so a later day is always a
            // larger number and the uint comparisons below order dates correctly.
            string strDate = cDate.ToString("yyyyMMdd");

            /* 期限開始日 */
            string sDate = "";
            // The usage (start) date is read through CodeString like the other stored values; a
            // non-digit result makes uint.Parse throw out of this method.
            CodeCtrl.CodeString(false, (int)AbComConst.CODE_FLG3_PARAM, PropResource.propCopyCat.propUsageDate, out sDate);

            // A day before the start date skips the end check and returns true, the same as an
            // expired period.
            if (uint.Parse(strDate) >= uint.Parse(sDate))
            {
                /* 期限終了日 */
                string eDate = "";
                CodeCtrl.CodeString(false, (int)AbComConst.CODE_FLG3_PARAM, PropResource.propCopyCat.propExpityDate, out eDate);
                // Both bounds are inclusive: the start day and the end day themselves count as
                // inside the period.
                if (uint.Parse(strDate) <= uint.Parse(eDate))
                {
                    return false;
                }
            }
            return true;
        }
    }
}

/*
 * Moves three sets of management data between the shared PropResource objects and NtComDllCtrl:
 * propCopyCat uses the WIN key pair, propRipPrn the PRN pair, and propRipCut the CUT pair, and two
 * checks report whether stored data exists. Each method builds its key pair with
 * CodeCtrl.CreateCodeNumber, calls NtComDllCtrl, copies results into or out of PropResource, and
 * returns success as a bool. Errors are reported inside the method and never escape, so failure
 * shows up only as false. The printer and cut methods first resolve a path through
 * createResourceDllPath. Save methods send whatever PropResource holds at that moment.
 */
using System;
using System.Text;
using NorreRa.ComConst;
using NorreRa.Code;
using NorreRa.NtComDll;
using NorreRa.EllerenExcept;
using NorreRa.RegFile;
using NorreRa.Initialize;

namespace NorreRa.Properties.Resource
{
    // 2013.01.22 リソースファイルアクセスクラスを新規作成
    public class PropResourceIO
    {
        /// <summary>
        /// Prefix for every EllerenException label in this class; each method appends its own name
        /// in parentheses, e.g. "PropResourceIO(CheckWinInfo)". Both SetupPropCopyCat overloads
        /// share one label, as do both SavePropCopyCat overloads, so their log lines cannot be told
        /// apart by label alone.
        /// </summary>
        private string i_className = "PropResourceIO";

        // 2013.01.22 WIN.INIの管理情報が存在するかチェックする
        // 2014.10.15 CheckEllerenEnvInfoの呼び出し先を変更
        public bool CheckWinInfo()
        {
            // The key pair starts from the fixed G/H constants and CreateCodeNumber then replaces
            // it in place. Because these are fresh locals on every call, each call starts from the
            // same inputs and never reuses an earlier call's output.
            int nu32SecKeyCodeG = AbComConst.NT_SEC_KEY_CODE_G;
            int nu32SecKeyCodeH = AbComConst.NT_SEC_KEY_CODE_H;
            int nu32ResMaxSize = AbComConst.RES_MAX_SIZE;
            // ret starts false, so any path that ends in a catch reports failure.
            bool ret = false;
            // One exception object per call writes the Start and End log lines. For unexpected
            // exceptions, it also carries the message shown by NtErrOutWithDialog.
            EllerenException ellerenException = new EllerenException(i_className + "(CheckWinInfo)");
            try
            {
                ellerenException.NtLogOut(1, "Start--->");
                // キー作成
                CodeCtrl.CreateCodeNumber(AbComConst.NT_SEC_KEY_CREATE_WIN, ref nu32SecKeyCodeG, ref nu32SecKeyCodeH);
                // ミワードユーザー管理情報が存在するかチェック
                if (NtComDllCtrl.IsWinInfo(nu32SecKeyCodeG, nu32SecKeyCodeH) != AbComConst.NT_SUCCESS)
                {
                    // Any return other than NT_SUCCESS counts as absent, so false covers both a
                    // missing entry and a failed call.
                    ret = false;
                }
                else
                {
                    ret = true;
                }
            }
            catch (EllerenException ex)
            {
                // An EllerenException is reported in whatever output mode was set on it, and ret
                // stays false.
                ex.NtOutwithMode();
            }
            catch (Exception ex)
            {
                // Any other exception's message is attached to this method's own exception object
                // and shown in a dialog. The caller sees false, never the exception.
                ellerenException.SetParameter(ex.Message);
                ellerenException.NtErrOutWithDialog();
            }
            finally
            {
                // The End line is logged on every exit path, including after a caught exception.
                ellerenException.NtLogOut(1, "End <---");
            }
            // True only when IsWinInfo returned NT_SUCCESS with no exception on the way.
            return ret;
        }

        // ミワードれいん管理情報が存在するかチェック
        // 2014.10.15 新規作成
        public bool CheckEllerenEnvInfo()
        {
            // Builds the same key as CheckWinInfo, with NT_SEC_KEY_CREATE_WIN and the G/H
            // constants. The only difference is the probe: IsEllerenEnvInfo instead of IsWinInfo.
            int nu32SecKeyCodeG = AbComConst.NT_SEC_KEY_CODE_G;
            int nu32SecKeyCodeH = AbComConst.NT_SEC_KEY_CODE_H;
            int nu32ResMaxSize = AbComConst.RES_MAX_SIZE;
            bool ret = false;
            EllerenException ellerenException = new EllerenException(i_className + "(CheckEllerenEnvInfo)");
            try
            {
                ellerenException.NtLogOut(1, "Start--->");
                // キー作成
                CodeCtrl.CreateCodeNumber(AbComConst.NT_SEC_KEY_CREATE_WIN, ref nu32SecKeyCodeG, ref nu32SecKeyCodeH);
                // 2014.10.15 ミワードれいん管理情報が存在するかチェック
                if (NtComDllCtrl.IsEllerenEnvInfo(nu32SecKeyCodeG, nu32SecKeyCodeH) != AbComConst.NT_SUCCESS)
                {
                    // A non-success code and a caught exception both end as false, so the caller
                    // cannot tell them apart.
                    ret = false;
                }
                else
                {
                    ret = true;
                }
            }
            catch (EllerenException ex)
            {
                ex.NtOutwithMode();
            }
            catch (Exception ex)
            {
                ellerenException.SetParameter(ex.Message);
                ellerenException.NtErrOutWithDialog();
            }
            finally
            {
                ellerenException.NtLogOut(1, "End <---");
            }
            return ret;
        }

        // コピーキャット管理情報をミワードれいん/管理情報からセットする
        // 2014.10.17 ミワードれいん情報登録処理をやめる
        public bool SetupPropCopyCat(string modemiws)
        {
            // modemiws selects the source. Any of the six listed MODE_ constants loads the
            // extended seventeen-field record. Any other value, null included, falls back to the
            // parameterless overload.
            int nu32SecKeyCodeG = AbComConst.NT_SEC_KEY_CODE_G;
            int nu32SecKeyCodeH = AbComConst.NT_SEC_KEY_CODE_H;
            int nu32ResMaxSize = AbComConst.RES_MAX_SIZE;
            bool ret = false;
            EllerenException ellerenException = new EllerenException(i_className + "(SetupPropCopyCat)");
            try
            {
                // 2014.10.17 ミワードれいん/管理情報登録済みの場合
                if (modemiws == AbComConst.MODE_SIMPLEPOPEXE
                    || modemiws == AbComConst.MODE_SIMPLEPOP_LICENSE
                    || modemiws == AbComConst.MODE_SIMPLEPOP_UNINST_LICENSE
                    || modemiws == AbComConst.MODE_CAMLINK2EXE
                    || modemiws == AbComConst.MODE_CAMLINK2_LICENSE
                    || modemiws == AbComConst.MODE_CAMLINK2_UNINST_LICENSE)
                {
                    // Start is logged only on this branch. The fallback overload logs its own
                    // Start and End under the same label, and this method's finally still adds one
                    // more End line.
                    ellerenException.NtLogOut(1, "Start--->");
                    // キー作成
                    CodeCtrl.CreateCodeNumber(AbComConst.NT_SEC_KEY_CREATE_WIN, ref nu32SecKeyCodeG, ref nu32SecKeyCodeH);

                    // 2014.10.17 ミワードユーザー管理情報
                    StringBuilder resUserAuthMode = new StringBuilder(AbComConst.RES_SIZE_USER_DEF);
                    // Capacities differ by field (RES_SIZE_USER_DEF, _QUARTER, _HALF, _MAX) and
                    // give GetEllerenEnvUserInfo the room it may fill for each output. All
                    // seventeen buffers start empty.
                    StringBuilder resUserExpityDate = new StringBuilder(AbComConst.RES_SIZE_USER_DEF);
                    StringBuilder resUserProductNo = new StringBuilder(AbComConst.RES_SIZE_USER_DEF);
                    StringBuilder resUserRipVersion = new StringBuilder(AbComConst.RES_SIZE_USER_DEF);
                    StringBuilder resUserAuthDate = new StringBuilder(AbComConst.RES_SIZE_USER_DEF);
                    StringBuilder resUserSerialKey = new StringBuilder(AbComConst.RES_SIZE_USER_DEF);
                    StringBuilder resUserPcID = new StringBuilder(AbComConst.RES_SIZE_USER_DEF);
                    StringBuilder resUserCancelKey = new StringBuilder(AbComConst.RES_SIZE_USER_DEF);
                    StringBuilder resUserLocaleID = new StringBuilder(AbComConst.RES_SIZE_USER_DEF);
                    StringBuilder resUserUsageDate = new StringBuilder(AbComConst.RES_SIZE_USER_DEF);
                    StringBuilder resUserid = new StringBuilder(AbComConst.RES_SIZE_USER_QUARTER);
                    StringBuilder resMailAddress = new StringBuilder(AbComConst.RES_SIZE_USER_QUARTER);
                    StringBuilder resComapanyName = new StringBuilder(AbComConst.RES_SIZE_USER_HALF);
                    StringBuilder resDivisionName = new StringBuilder(AbComConst.RES_SIZE_USER_QUARTER);
                    StringBuilder resAddress = new StringBuilder(AbComConst.RES_SIZE_USER_MAX);
                    StringBuilder resPrnPlotter = new StringBuilder(AbComConst.RES_SIZE_USER_HALF);
                    StringBuilder reFormatVersion = new StringBuilder(AbComConst.RES_SIZE_USER_DEF);

                    // 2014.10.17 ミワードれいん/管理情報を取得する
                    if (NtComDllCtrl.GetEllerenEnvUserInfo(nu32SecKeyCodeG, nu32SecKeyCodeH,
                        resUserAuthMode, resUserExpityDate, resUserProductNo, resUserRipVersion, resUserAuthDate, resUserSerialKey, resUserPcID, resUserCancelKey,
                        resUserLocaleID, resUserUsageDate, resUserid, resMailAddress, resComapanyName, resDivisionName, resAddress, resPrnPlotter,
                        reFormatVersion) != AbComConst.NT_SUCCESS)
                    {
                        // A failed read throws before any field is assigned, so propCopyCat keeps
                        // its previous values and ret stays false.
                        ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Get error res_win");
                        throw ellerenException;
                    }

                    // 取得データを設定する
                    PropResource.propCopyCat.propAuthMode = resUserAuthMode.ToString();
                    // Copies all seventeen results, including propUserid, propMailAddress,
                    // propComapanyName, propDivisionName, propAddress and propPrnPlotter. The
                    // parameterless overload never touches these six.
                    PropResource.propCopyCat.propExpityDate = resUserExpityDate.ToString();
                    PropResource.propCopyCat.propProductNo = resUserProductNo.ToString();
                    PropResource.propCopyCat.propRipVersion = resUserRipVersion.ToString();
                    PropResource.propCopyCat.propAuthDate = resUserAuthDate.ToString();
                    PropResource.propCopyCat.propSerialKey = resUserSerialKey.ToString();
                    PropResource.propCopyCat.propPcID = resUserPcID.ToString();
                    PropResource.propCopyCat.propCancelKey = resUserCancelKey.ToString();
                    PropResource.propCopyCat.propLocaleID = resUserLocaleID.ToString();
                    PropResource.propCopyCat.propUsageDate = resUserUsageDate.ToString();
                    PropResource.propCopyCat.propUserid = resUserid.ToString();
                    PropResource.propCopyCat.propMailAddress = resMailAddress.ToString();
                    PropResource.propCopyCat.propComapanyName = resComapanyName.ToString();
                    PropResource.propCopyCat.propDivisionName = resDivisionName.ToString();
                    PropResource.propCopyCat.propAddress = resAddress.ToString();
                    PropResource.propCopyCat.propPrnPlotter = resPrnPlotter.ToString();
                    PropResource.propCopyCat.propFormatVersion = reFormatVersion.ToString();
                    // 処理成功
                    ret = true;
                }
                else
                {
                    // Fallback for every other mode: the result comes from the parameterless
                    // overload, which reports its own errors and returns false on failure. The six
                    // user fields keep whatever they held before.
                    ret = SetupPropCopyCat();
                }
            }
            catch (EllerenException ex)
            {
                ex.NtOutwithMode();
            }
            catch (Exception ex)
            {
                ellerenException.SetParameter(ex.Message);
                ellerenException.NtErrOutWithDialog();
            }
            finally
            {
                ellerenException.NtLogOut(1, "End <---");
            }
            // False unless the chosen branch ran to its end.
            return ret;
        }
        /// <summary>
        /// Loads the eleven base fields of propCopyCat from GetEllerenEnvInfo using the WIN key
        /// pair. Unlike the mode overload, it sizes every buffer with RES_MAX_SIZE.
        /// </summary>
        public bool SetupPropCopyCat()
        {
            int nu32SecKeyCodeG = AbComConst.NT_SEC_KEY_CODE_G;
            int nu32SecKeyCodeH = AbComConst.NT_SEC_KEY_CODE_H;
            int nu32ResMaxSize = AbComConst.RES_MAX_SIZE;
            bool ret = false;
            EllerenException ellerenException = new EllerenException(i_className + "(SetupPropCopyCat)");
            try
            {
                ellerenException.NtLogOut(1, "Start--->");
                // キー作成
                CodeCtrl.CreateCodeNumber(AbComConst.NT_SEC_KEY_CREATE_WIN, ref nu32SecKeyCodeG, ref nu32SecKeyCodeH);

                //管理情報用文字列変数初期化
                StringBuilder resAuthMode = new StringBuilder(nu32ResMaxSize);
                // Eleven empty buffers, one per base field, each offering RES_MAX_SIZE of room for
                // GetEllerenEnvInfo to fill.
                StringBuilder resExpityDate = new StringBuilder(nu32ResMaxSize);
                StringBuilder resProductNo = new StringBuilder(nu32ResMaxSize);
                StringBuilder resRipVersion = new StringBuilder(nu32ResMaxSize);
                StringBuilder resAuthDate = new StringBuilder(nu32ResMaxSize);
                StringBuilder resSerialKey = new StringBuilder(nu32ResMaxSize);
                StringBuilder resPcID = new StringBuilder(nu32ResMaxSize);
                StringBuilder resCancelKey = new StringBuilder(nu32ResMaxSize);
                StringBuilder resLocaleID = new StringBuilder(nu32ResMaxSize);
                StringBuilder resUsageDate = new StringBuilder(nu32ResMaxSize);
                StringBuilder reFormatVersion = new StringBuilder(nu32ResMaxSize);

                // ミワードれいん情報取得
                if (NtComDllCtrl.GetEllerenEnvInfo(nu32SecKeyCodeG, nu32SecKeyCodeH, resAuthMode, resExpityDate, resProductNo,
                                    resRipVersion, resAuthDate, resSerialKey, resPcID, resCancelKey, resLocaleID,
                                    resUsageDate, reFormatVersion) != AbComConst.NT_SUCCESS)
                {
                    // On failure nothing below runs, so propCopyCat is left as it was.
                    ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Get error res_win");
                    throw ellerenException;
                }

                // コピーキャット管理情報にセット
                PropResource.propCopyCat.propAuthMode = resAuthMode.ToString();
                PropResource.propCopyCat.propExpityDate = resExpityDate.ToString();
                PropResource.propCopyCat.propProductNo = resProductNo.ToString();
                PropResource.propCopyCat.propRipVersion = resRipVersion.ToString();
                PropResource.propCopyCat.propAuthDate = resAuthDate.ToString();
                PropResource.propCopyCat.propSerialKey = resSerialKey.ToString();
                PropResource.propCopyCat.propPcID = resPcID.ToString();
                PropResource.propCopyCat.propCancelKey = resCancelKey.ToString();
                PropResource.propCopyCat.propLocaleID = resLocaleID.ToString();
                // The locale ID is also written to the log right after it is stored.
                ellerenException.NtLogOut(1, resLocaleID.ToString());
                PropResource.propCopyCat.propUsageDate = resUsageDate.ToString();
                PropResource.propCopyCat.propFormatVersion = reFormatVersion.ToString();
                // 処理成功
                ret = true;
            }
            catch (EllerenException ex)
            {
                ex.NtOutwithMode();
            }
            catch (Exception ex)
            {
                ellerenException.SetParameter(ex.Message);
                ellerenException.NtErrOutWithDialog();
            }
            finally
            {
                ellerenException.NtLogOut(1, "End <---");
            }
            return ret;
        }

        // リップ管理情報をレジストリからセットする
        public bool SetupPropRipPrn(string regkey)
        {
            // Printer data uses its own key pair, seeded from the C/D constants and built with
            // NT_SEC_KEY_CREATE_PRN. It is separate from the WIN pair used for propCopyCat.
            int nu32SecKeyCodeC = AbComConst.NT_SEC_KEY_CODE_C;
            int nu32SecKeyCodeD = AbComConst.NT_SEC_KEY_CODE_D;
            int nu32ResMaxSize = AbComConst.RES_MAX_SIZE;
            bool ret = false;
            string resourceDllPath = null;
            EllerenException ellerenException = new EllerenException(i_className + "(SetupPropRipPrn)");
            try
            {
                ellerenException.NtLogOut(1, "Start--->");
                // RIPのパスチェック
                if ((resourceDllPath = createResourceDllPath(regkey)) == null)
                {
                    // createResourceDllPath returns null when its lookup failed, and it has
                    // already reported that failure. This check stops the method before any key is
                    // built or any data read.
                    ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Set error res_prn");
                    throw ellerenException;
                }
                // キー作成
                CodeCtrl.CreateCodeNumber(AbComConst.NT_SEC_KEY_CREATE_PRN, ref nu32SecKeyCodeC, ref nu32SecKeyCodeD);

                //管理情報用文字列変数初期化
                StringBuilder resProductNo = new StringBuilder(nu32ResMaxSize);
                // Eight RES_MAX_SIZE buffers, which GetPrnInfo fills in argument order from
                // ProductNo through FormatVersion.
                StringBuilder resRipVersion = new StringBuilder(nu32ResMaxSize);
                StringBuilder resAuthDate = new StringBuilder(nu32ResMaxSize);
                StringBuilder resSerialKey = new StringBuilder(nu32ResMaxSize);
                StringBuilder resPcID = new StringBuilder(nu32ResMaxSize);
                StringBuilder resCancelKey = new StringBuilder(nu32ResMaxSize);
                StringBuilder resLocaleID = new StringBuilder(nu32ResMaxSize);
                StringBuilder reFormatVersion = new StringBuilder(nu32ResMaxSize);

                // リップの管理情報を取得（引数でパスを渡す必要あり）
                if (NtComDllCtrl.GetPrnInfo(nu32SecKeyCodeC, nu32SecKeyCodeD, regkey,
                                    resProductNo, resRipVersion, resAuthDate, resSerialKey, resPcID,
                                    resCancelKey, resLocaleID, reFormatVersion, resourceDllPath) != AbComConst.NT_SUCCESS)
                {
                    // GetPrnInfo receives both regkey and the resolved path. Any non-success code
                    // leaves propRipPrn unchanged.
                    ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Get error res_prn");
                    throw ellerenException;
                }
                // Fields are assigned only after a successful read, so the eight propRipPrn values
                // are replaced together or not at all.
                PropResource.propRipPrn.propProductNo = resProductNo.ToString();
                PropResource.propRipPrn.propRipVersion = resRipVersion.ToString();
                PropResource.propRipPrn.propAuthDate = resAuthDate.ToString();
                PropResource.propRipPrn.propSerialKey = resSerialKey.ToString();
                PropResource.propRipPrn.propPcID = resPcID.ToString();
                PropResource.propRipPrn.propCancelKey = resCancelKey.ToString();
                PropResource.propRipPrn.propLocaleID = resLocaleID.ToString();
                PropResource.propRipPrn.propFormatVersion = reFormatVersion.ToString();
                // 処理成功
                ret = true;
            }
            catch (EllerenException ex)
            {
                ex.NtOutwithMode();
            }
            catch (Exception ex)
            {
                ellerenException.SetParameter(ex.Message);
                ellerenException.NtErrOutWithDialog();
            }
            finally
            {
                ellerenException.NtLogOut(1, "End <---");
            }
            return ret;
        }

        // カット管理情報をレジストリからセットする
        public bool SetupPropRipCut(string regkey)
        {
            // Cut data uses a third key pair, seeded from the E/F constants and built with
            // NT_SEC_KEY_CREATE_CUT.
            int nu32SecKeyCodeE = AbComConst.NT_SEC_KEY_CODE_E;
            int nu32SecKeyCodeF = AbComConst.NT_SEC_KEY_CODE_F;
            int nu32ResMaxSize = AbComConst.RES_MAX_SIZE;
            bool ret = false;
            string resourceDllPath = null;
            EllerenException ellerenException = new EllerenException(i_className + "(SetupPropRipCut)");
            try
            {
                ellerenException.NtLogOut(1, "Start--->");
                // RIPのパスチェック
                if ((resourceDllPath = createResourceDllPath(regkey)) == null)
                {
                    // A null path ends the method here, before any key is created.
                    ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Set error res_prn");
                    throw ellerenException;
                }
                // キー作成
                CodeCtrl.CreateCodeNumber(AbComConst.NT_SEC_KEY_CREATE_CUT, ref nu32SecKeyCodeE, ref nu32SecKeyCodeF);

                //管理情報用文字列変数初期化
                StringBuilder resCancelKey = new StringBuilder(nu32ResMaxSize);
                // Cut data has only two fields: the cancel key and the format version.
                StringBuilder reFormatVersion = new StringBuilder(nu32ResMaxSize);

                // リップの管理情報を取得（引数でパスを渡す必要あり）
                if (NtComDllCtrl.GetCutInfo(nu32SecKeyCodeE, nu32SecKeyCodeF, resourceDllPath,
                                    resCancelKey, reFormatVersion) != AbComConst.NT_SUCCESS)
                {
                    // Unlike GetPrnInfo, GetCutInfo gets only the resolved path, not regkey. A
                    // non-success code throws and leaves propRipCut untouched.
                    ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Get error res_cut");
                    throw ellerenException;
                }
                // Both fields are replaced together, and only after a successful read.
                PropResource.propRipCut.propCancelKey = resCancelKey.ToString();
                PropResource.propRipCut.propFormatVersion = reFormatVersion.ToString();
                // 処理成功
                ret = true;
            }
            catch (EllerenException ex)
            {
                ex.NtOutwithMode();
            }
            catch (Exception ex)
            {
                ellerenException.SetParameter(ex.Message);
                ellerenException.NtErrOutWithDialog();
            }
            finally
            {
                ellerenException.NtLogOut(1, "End <---");
            }
            return ret;
        }

        // コピーキャット管理情報をミワードれいん/管理情報へ保存する
        public bool SavePropCopyCat()
        {
            // Writes back only the eleven base fields. The six user fields of propCopyCat are not
            // sent by this overload.
            int nu32SecKeyCodeG = AbComConst.NT_SEC_KEY_CODE_G;
            int nu32SecKeyCodeH = AbComConst.NT_SEC_KEY_CODE_H;
            bool ret = false;
            EllerenException ellerenException = new EllerenException(i_className + "(SavePropCopyCat)");
            try
            {
                ellerenException.NtLogOut(1, "Start--->");
                // キー作成
                CodeCtrl.CreateCodeNumber(AbComConst.NT_SEC_KEY_CREATE_WIN, ref nu32SecKeyCodeG, ref nu32SecKeyCodeH);

                // The values are read into locals once, so SetEllerenEnvInfo receives a snapshot
                // of propCopyCat taken after key creation.
                string authMode = PropResource.propCopyCat.propAuthMode;
                string expityDate = PropResource.propCopyCat.propExpityDate;
                string productNo = PropResource.propCopyCat.propProductNo;
                string ripVersion = PropResource.propCopyCat.propRipVersion;
                string authDate = PropResource.propCopyCat.propAuthDate;
                string serialKey = PropResource.propCopyCat.propSerialKey;
                string pcID = PropResource.propCopyCat.propPcID;
                string cancelKey = PropResource.propCopyCat.propCancelKey;
                string localeID = PropResource.propCopyCat.propLocaleID;
                string usageDate = PropResource.propCopyCat.propUsageDate;
                string formatVersion = PropResource.propCopyCat.propFormatVersion;
                // 管理情報をミワードれいん/管理情報へ保存
                if (NtComDllCtrl.SetEllerenEnvInfo(nu32SecKeyCodeG, nu32SecKeyCodeH, authMode, expityDate, productNo,
                                    ripVersion, authDate, serialKey, pcID, cancelKey, localeID,
                                    usageDate, formatVersion) != AbComConst.NT_SUCCESS)
                {
                    // A rejected write throws here. Saving never changes propCopyCat itself.
                    ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Set error res_win");
                    throw ellerenException;
                }
                // 処理成功
                ret = true;
            }
            catch (EllerenException ex)
            {
                ex.NtOutwithMode();
            }
            catch (Exception ex)
            {
                ellerenException.SetParameter(ex.Message);
                ellerenException.NtErrOutWithDialog();
            }
            finally
            {
                ellerenException.NtLogOut(1, "End <---");
            }
            return ret;
        }

        // ミワードれいん管理情報をミワードれいん/管理情報へ保存する
        // 2014.10.17 新規作成
        public bool SavePropCopyCat(string modemiws)
        {
            // Mirrors SetupPropCopyCat(string): the same six MODE_ constants select the
            // seventeen-field SetEllerenEnvUserInfo write. Every other value, null included, falls
            // back to the eleven-field overload.
            int nu32SecKeyCodeG = AbComConst.NT_SEC_KEY_CODE_G;
            int nu32SecKeyCodeH = AbComConst.NT_SEC_KEY_CODE_H;
            bool ret = false;
            EllerenException ellerenException = new EllerenException(i_className + "(SavePropCopyCat)");
            try
            {
                // 2014.10.17 ミワードれいん/管理情報登録済みの場合
                if (modemiws == AbComConst.MODE_SIMPLEPOPEXE
                    || modemiws == AbComConst.MODE_SIMPLEPOP_LICENSE
                    || modemiws == AbComConst.MODE_SIMPLEPOP_UNINST_LICENSE
                    || modemiws == AbComConst.MODE_CAMLINK2EXE
                    || modemiws == AbComConst.MODE_CAMLINK2_LICENSE
                    || modemiws == AbComConst.MODE_CAMLINK2_UNINST_LICENSE)
                {
                    ellerenException.NtLogOut(1, "Start--->");
                    // キー作成
                    CodeCtrl.CreateCodeNumber(AbComConst.NT_SEC_KEY_CREATE_WIN, ref nu32SecKeyCodeG, ref nu32SecKeyCodeH);
                    // All seventeen values are taken from propCopyCat as it stands now. If only
                    // the parameterless setup ran earlier, the six user fields hold whatever was
                    // last assigned to them elsewhere.
                    string authMode = PropResource.propCopyCat.propAuthMode;
                    string expityDate = PropResource.propCopyCat.propExpityDate;
                    string productNo = PropResource.propCopyCat.propProductNo;
                    string ripVersion = PropResource.propCopyCat.propRipVersion;
                    string authDate = PropResource.propCopyCat.propAuthDate;
                    string serialKey = PropResource.propCopyCat.propSerialKey;
                    string pcID = PropResource.propCopyCat.propPcID;
                    string cancelKey = PropResource.propCopyCat.propCancelKey;
                    string localeID = PropResource.propCopyCat.propLocaleID;
                    string usageDate = PropResource.propCopyCat.propUsageDate;
                    string userid = PropResource.propCopyCat.propUserid;
                    string mailAddress = PropResource.propCopyCat.propMailAddress;
                    string comapanyName = PropResource.propCopyCat.propComapanyName;
                    string divisionName = PropResource.propCopyCat.propDivisionName;
                    string address = PropResource.propCopyCat.propAddress;
                    string prnPlotter = PropResource.propCopyCat.propPrnPlotter;
                    string formatVersion = PropResource.propCopyCat.propFormatVersion;

                    // 管理情報をミワードれいん/管理情報へ保存
                    // 2014.10.17 ミワードれいん/管理情報登録済みの場合
                    if (NtComDllCtrl.SetEllerenEnvUserInfo(nu32SecKeyCodeG, nu32SecKeyCodeH,
                                        authMode, expityDate, productNo, ripVersion, authDate, serialKey, pcID,
                                        cancelKey, localeID, usageDate, userid, mailAddress, comapanyName,
                                        divisionName, address, prnPlotter, formatVersion) != AbComConst.NT_SUCCESS)
                    {
                        // A non-success code throws, is reported through NtOutwithMode, and leaves
                        // ret false.
                        ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Set error res_win");
                        throw ellerenException;
                    }
                    // 処理成功
                    ret = true;
                }
                else
                {
                    // The fallback reports its own errors, so this method only passes on its bool.
                    ret = SavePropCopyCat();
                }
            }
            catch (EllerenException ex)
            {
                ex.NtOutwithMode();
            }
            catch (Exception ex)
            {
                ellerenException.SetParameter(ex.Message);
                ellerenException.NtErrOutWithDialog();
            }
            finally
            {
                ellerenException.NtLogOut(1, "End <---");
            }
            return ret;
        }

        // リップ管理情報をレジストリへ保存する
        public bool SavePropRipPrn(string regkey)
        {
            // Uses the same order as SetupPropRipPrn: resolve the path, build the key, then call
            // NtComDllCtrl. A write happens only when the path resolved.
            int nu32SecKeyCodeC = AbComConst.NT_SEC_KEY_CODE_C;
            int nu32SecKeyCodeD = AbComConst.NT_SEC_KEY_CODE_D;
            bool ret = false;
            string resourceDllPath = null;
            EllerenException ellerenException = new EllerenException(i_className + "(SavePropRipPrn)");
            try
            {
                ellerenException.NtLogOut(1, "Start--->");
                // RIPのパスチェック
                if ((resourceDllPath = createResourceDllPath(regkey)) == null)
                {
                    // Without a path, no key is built and nothing is written.
                    ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Set error res_prn");
                    throw ellerenException;
                }
                // キー作成
                CodeCtrl.CreateCodeNumber(AbComConst.NT_SEC_KEY_CREATE_PRN, ref nu32SecKeyCodeC, ref nu32SecKeyCodeD);

                // The eight propRipPrn values are sent in the same argument order that
                // SetupPropRipPrn uses for GetPrnInfo.
                string productNo = PropResource.propRipPrn.propProductNo;
                string ripVersion = PropResource.propRipPrn.propRipVersion;
                string authDate = PropResource.propRipPrn.propAuthDate;
                string serialKey = PropResource.propRipPrn.propSerialKey;
                string pcID = PropResource.propRipPrn.propPcID;
                string cancelKey = PropResource.propRipPrn.propCancelKey;
                string localeID = PropResource.propRipPrn.propLocaleID;
                string formatVersion = PropResource.propRipPrn.propFormatVersion;
                // 管理情報をリップ/管理情報へ保存（引数でパスを渡す必要あり）
                if (NtComDllCtrl.SetPrnInfo(nu32SecKeyCodeC, nu32SecKeyCodeD, regkey,
                                    productNo, ripVersion, authDate, serialKey, pcID, cancelKey, localeID,
                                    formatVersion, resourceDllPath) != AbComConst.NT_SUCCESS)
                {
                    // SetPrnInfo, like GetPrnInfo, gets both regkey and the path. A non-success
                    // code throws and ret stays false.
                    ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Set error res_prn");
                    throw ellerenException;
                }
                // 処理成功
                ret = true;
            }
            catch (EllerenException ex)
            {
                ex.NtOutwithMode();
            }
            catch (Exception ex)
            {
                ellerenException.SetParameter(ex.Message);
                ellerenException.NtErrOutWithDialog();
            }
            finally
            {
                ellerenException.NtLogOut(1, "End <---");
            }
            return ret;
        }

        // カット管理情報をレジストリへ保存する
        public bool SavePropRipCut(string regkey)
        {
            // Writes the two propRipCut fields with the CUT key pair, in the same order as
            // SetupPropRipCut: path check, key creation, then the call.
            int nu32SecKeyCodeE = AbComConst.NT_SEC_KEY_CODE_E;
            int nu32SecKeyCodeF = AbComConst.NT_SEC_KEY_CODE_F;
            bool ret = false;
            string resourceDllPath = null;
            EllerenException ellerenException = new EllerenException(i_className + "(SavePropRipCut)");
            try
            {
                ellerenException.NtLogOut(1, "Start--->");
                // RIPのパスチェック
                if ((resourceDllPath = createResourceDllPath(regkey)) == null)
                {
                    ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Set error res_prn");
                    throw ellerenException;
                }
                // キー作成
                CodeCtrl.CreateCodeNumber(AbComConst.NT_SEC_KEY_CREATE_CUT, ref nu32SecKeyCodeE, ref nu32SecKeyCodeF);

                // Only the cancel key and format version are saved. They go with the resolved path
                // but without regkey, as in GetCutInfo.
                string cancelKey = PropResource.propRipCut.propCancelKey;
                string formatVersion = PropResource.propRipCut.propFormatVersion;
                // 管理情報をリップ/管理情報へ保存（引数でパスを渡す必要あり）
                if (NtComDllCtrl.SetCutInfo(nu32SecKeyCodeE, nu32SecKeyCodeF, resourceDllPath,
                                    cancelKey, formatVersion) != AbComConst.NT_SUCCESS)
                {
                    ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Set error res_cut");
                    throw ellerenException;
                }
                // 処理成功
                ret = true;
            }
            catch (EllerenException ex)
            {
                ex.NtOutwithMode();
            }
            catch (Exception ex)
            {
                ellerenException.SetParameter(ex.Message);
                ellerenException.NtErrOutWithDialog();
            }
            finally
            {
                ellerenException.NtLogOut(1, "End <---");
            }
            return ret;
        }

        // コピーキャット管理情報をWDL.INIからセットする
        public bool SetupPropCopyCatinWinIni()
        {
            // Fills the same eleven base fields of propCopyCat as the parameterless
            // SetupPropCopyCat, with the same WIN key pair, but reads them through GetWinInfo.
            // Whichever of the two ran last decides what propCopyCat holds.
            int nu32SecKeyCodeG = AbComConst.NT_SEC_KEY_CODE_G;
            int nu32SecKeyCodeH = AbComConst.NT_SEC_KEY_CODE_H;
            int nu32ResMaxSize = AbComConst.RES_MAX_SIZE;
            bool ret = false;
            EllerenException ellerenException = new EllerenException(i_className + "(SetupPropCopyCatinWinIni)");
            try
            {
                ellerenException.NtLogOut(1, "Start--->");
                // キー作成
                CodeCtrl.CreateCodeNumber(AbComConst.NT_SEC_KEY_CREATE_WIN, ref nu32SecKeyCodeG, ref nu32SecKeyCodeH);

                //管理情報用文字列変数
                StringBuilder resAuthMode = new StringBuilder(nu32ResMaxSize);
                StringBuilder resExpityDate = new StringBuilder(nu32ResMaxSize);
                StringBuilder resProductNo = new StringBuilder(nu32ResMaxSize);
                StringBuilder resRipVersion = new StringBuilder(nu32ResMaxSize);
                StringBuilder resAuthDate = new StringBuilder(nu32ResMaxSize);
                StringBuilder resSerialKey = new StringBuilder(nu32ResMaxSize);
                StringBuilder resPcID = new StringBuilder(nu32ResMaxSize);
                StringBuilder resCancelKey = new StringBuilder(nu32ResMaxSize);
                StringBuilder resLocaleID = new StringBuilder(nu32ResMaxSize);
                StringBuilder resUsageDate = new StringBuilder(nu32ResMaxSize);
                StringBuilder reFormatVersion = new StringBuilder(nu32ResMaxSize);

                // WDL.INIから情報取得
                if (NtComDllCtrl.GetWinInfo(nu32SecKeyCodeG, nu32SecKeyCodeH, resAuthMode, resExpityDate, resProductNo,
                                    resRipVersion, resAuthDate, resSerialKey, resPcID, resCancelKey, resLocaleID,
                                    resUsageDate, reFormatVersion) != AbComConst.NT_SUCCESS)
                {
                    // Failure throws before any field is assigned, leaving propCopyCat as it was.
                    ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Get error res_miwsenv");
                    throw ellerenException;
                }

                // コピーキャット管理情報にセット
                PropResource.propCopyCat.propAuthMode = resAuthMode.ToString();
                PropResource.propCopyCat.propExpityDate = resExpityDate.ToString();
                PropResource.propCopyCat.propProductNo = resProductNo.ToString();
                PropResource.propCopyCat.propRipVersion = resRipVersion.ToString();
                PropResource.propCopyCat.propAuthDate = resAuthDate.ToString();
                PropResource.propCopyCat.propSerialKey = resSerialKey.ToString();
                PropResource.propCopyCat.propPcID = resPcID.ToString();
                PropResource.propCopyCat.propCancelKey = resCancelKey.ToString();
                PropResource.propCopyCat.propLocaleID = resLocaleID.ToString();
                // As in SetupPropCopyCat, the locale ID is logged after it is stored.
                ellerenException.NtLogOut(1, resLocaleID.ToString());
                PropResource.propCopyCat.propUsageDate = resUsageDate.ToString();
                PropResource.propCopyCat.propFormatVersion = reFormatVersion.ToString();
                // 処理成功
                ret = true;
            }
            catch (EllerenException ex)
            {
                ex.NtOutwithMode();
            }
            catch (Exception ex)
            {
                ellerenException.SetParameter(ex.Message);
                ellerenException.NtErrOutWithDialog();
            }
            finally
            {
                ellerenException.NtLogOut(1, "End <---");
            }
            return ret;
        }

        // 管理情報ファイルパスを生成する
        private string createResourceDllPath(string regkey)
        {
            // If InitData reports HKLM access, the registry is used whatever the mode. Otherwise,
            // the six MODE_ constants take ProductsInfoDirPath itself, and any other mode reads
            // one line from a file inside it. For example, with AcsHKLM false and ModeElleren
            // equal to MODE_SIMPLEPOP_LICENSE, the result is ProductsInfoDirPath unchanged. With
            // any unlisted mode, it is the line read from ProductsInfoDirPath + "\" +
            // REG_KEY_BINDIR.
            RegFileAccess regFileAccess = null;
            // Null is the value every caller treats as failure. It stays null unless a branch
            // assigns it.
            string resourceDllPath = null;
            EllerenException ellerenException = new EllerenException(i_className + "(createResourceDllPath)");

            try
            {
                ellerenException.NtLogOut(1, "Start--->");

                // HKEY_LOCAL_MACHINEﾚｼﾞｽﾄﾘｰにｱｸｾｽ可
                if (InitData.Instance.AcsHKLM)
                {
                    // リソースDLLの絶対ﾊﾟｽを取得
                    StringBuilder resBinDir = new StringBuilder(AbComConst.REG_MAX_KEY_SIZE);
                    // REG_MAX_KEY_SIZE is the room given to GetSzEntry. REG_KEY_BINDIR names the
                    // entry read under regkey in the REG_LOCAL_MACHINE root.
                    if (NtComDllCtrl.GetSzEntry(AbComConst.REG_LOCAL_MACHINE, regkey, AbComConst.REG_KEY_BINDIR, resBinDir) != AbComConst.NT_SUCCESS)
                    {
                        // Throwing here skips the assignment below, so after the catch the method
                        // returns null.
                        ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Can not get  bin folder registry.");
                        throw ellerenException;
                    }
                    resourceDllPath = resBinDir.ToString();
                }
                else
                {
                    // 2014.10.15 コマンドライン起動モードの場合
                    if (InitData.Instance.ModeElleren == AbComConst.MODE_SIMPLEPOPEXE
                        || InitData.Instance.ModeElleren == AbComConst.MODE_SIMPLEPOP_LICENSE
                        || InitData.Instance.ModeElleren == AbComConst.MODE_SIMPLEPOP_UNINST_LICENSE
                        || InitData.Instance.ModeElleren == AbComConst.MODE_CAMLINK2EXE
                        || InitData.Instance.ModeElleren == AbComConst.MODE_CAMLINK2_LICENSE
                        || InitData.Instance.ModeElleren == AbComConst.MODE_CAMLINK2_UNINST_LICENSE)
                    {
                        // In these modes no lookup happens and the directory path is returned as
                        // is. regkey is not used in either branch that avoids the registry.
                        resourceDllPath = InitData.Instance.ProductsInfoDirPath;
                    }
                    else
                    {
                        // リソースﾌｧｲﾙにアクセスする
                        regFileAccess = new RegFileAccess();
                        // The false argument only turns off byte-order-mark emission. The object
                        // is passed to Read1Line as the UTF-8 encoding for the file.
                        Encoding enc = new System.Text.UTF8Encoding(false);
                        // The file name reuses REG_KEY_BINDIR, so it matches the registry entry
                        // name, and the backslash separator is added explicitly. Read1Line's out
                        // value becomes the result.
                        regFileAccess.Read1Line(InitData.Instance.ProductsInfoDirPath + "\\" + AbComConst.REG_KEY_BINDIR, enc, out resourceDllPath);
                    }
                }
            }
            catch (EllerenException ex)
            {
                ex.NtOutwithMode();
            }
            catch (Exception ex)
            {
                ellerenException.SetParameter(ex.Message);
                ellerenException.NtErrOutWithDialog();
            }
            finally
            {
                ellerenException.NtLogOut(1, "End <---");
            }

            // Callers test only for null, so an empty string returned here is passed on to the
            // NtComDllCtrl call as the path.
            return resourceDllPath;
        }
    }
}

/*
 * Resolves the install folders the launcher needs, and reconciles the copy-cat, Prn and Cut
 * property sets held in PropResource with the registry and with each other. setupInstallFolderPath
 * fills the client and RIP paths in ActionInfoLauncher. It reads HKLM when InitData.AcsHKLM is
 * set, and otherwise uses the assembly's own location and files under ProductsInfoDirPath;
 * createResourceDllPath makes the same choice for the resource DLL folder. RegistryInitialize and
 * ResourceInitiallize each run private checks that also load property sets into PropResource, then
 * act only when one exact combination of results holds. Apart from the constructor and
 * setModuleName, each method logs Start/End through its own EllerenException, throws that same
 * object to abort, and reports caught errors while returning false or null.
 */
using System;
using System.Text;
using System.Reflection;
using System.IO;

using Microsoft.Win32;

using NorreRa.Code;
using NorreRa.NtComDll;
using NorreRa.RegFile;
using NorreRa.Exec;
using NorreRa.EllerenExcept;
using NorreRa.Initialize;
using NorreRa.Properties.Resource;

using NorreRa.ComConst;

namespace TelriVik.Launcher
{
    /// <summary>
    /// Property values live in the static PropResource sets, not in this object, so the check
    /// methods must run before isDefResource, reWriteResource or checkAndRewriteRipVersion read
    /// those sets.
    /// </summary>
    class AppInitializeLauncher : AbAppInitialize
    {
        // 変数
        RegFileAccess i_oRegFileAccess = null;

        /// <summary>
        /// Prefix for every EllerenException source name, giving strings such as
        /// "AppInitializeLauncher(isCutResource)" in the log.
        /// </summary>
        private string i_className = "AppInitializeLauncher";

        public AppInitializeLauncher()
        {
            // Shared by isRegRipVersion, checkAndRewriteRipVersion, ResourceInitiallize and
            // isRegEllerenSetting; setupInstallFolderPath and createResourceDllPath create their
            // own RegFileAccess instead.
            i_oRegFileAccess = new RegFileAccess();
        }

        /// <summary>
        /// Sets the inherited i_ModuleName to the first module's file name, cut at the first dot.
        /// </summary>
        public override void setModuleName()
        {
            Assembly a = Assembly.GetExecutingAssembly();
            global::System.Reflection.Module[] ms = a.GetModules();
            global::System.Reflection.Module m = ms[0];
            // Only the text before the first '.' is kept, so a module named "Launcher.exe" yields
            // "Launcher", and a name like "A.B.exe" yields just "A".
            string[] mName = m.Name.Split('.');
            i_ModuleName = mName[0];
        }

        /// <summary>
        /// Returns true only after ZenravikClientPath has been set; RipPath may end up null without
        /// making the result false.
        /// </summary>
        public bool setupInstallFolderPath()
        {
            // 戻り値
            bool ret = false;
            // 本関数中で使用する変数
            string regPath = null;
            StringBuilder sbKeyUrl = null;
            string a_strAssemName = null;
            RegFileAccess oRegFileAccess = null;

            // One object serves both as the Start/End logger and as the exception thrown on a
            // fatal read, so the first catch below receives it with its message already set.
            EllerenException domiwsException = new EllerenException(i_className + "(setupInstallFolderPath)");

            try
            {
                domiwsException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // ZENRAVIKClientインストールフォルダ
                sbKeyUrl = new System.Text.StringBuilder(AbComConst.REG_MAX_KEY_SIZE);
                // With AcsHKLM, both folders come from the InstallDir value under HKLM keys.
                // Otherwise the client folder is the parent of the folder holding this assembly,
                // so C:\App\Bin\Launcher.exe gives C:\App.
                if (InitData.Instance.AcsHKLM)
                {
                    regPath = InitData.Instance.RegWeb;
                    // When InitData supplies no web key path, the default key under REG_KEY_ROOT
                    // is used; the RIP key below falls back the same way.
                    if (regPath == null)
                    {
                        regPath = AbComConst.REG_KEY_ROOT + AbComConst.REG_KEY_DEF_WEB;
                    }
                    // A missing client install folder is fatal: the throw skips ret = true, so the
                    // method returns false.
                    if (NtComDllCtrl.GetSzEntry(AbComConst.REG_LOCAL_MACHINE, regPath, AbComConst.REG_KEY_INSTALLDIR, sbKeyUrl) != AbComConst.NT_SUCCESS)
                    {
                        domiwsException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Error - Cannot read install folder.[" + regPath + "]");
                        throw domiwsException;
                    }
                    ActionInfoLauncher.Instance.ZenravikClientPath = sbKeyUrl.ToString();
                    // MMKRIPインストールフォルダ
                    regPath = InitData.Instance.RegRLP;
                    if (regPath == null)
                    {
                        regPath = AbComConst.REG_KEY_ROOT + AbComConst.REG_KEY_DEF_RLP;
                    }
                    // A fresh builder is used so nothing left from the client read can carry into
                    // the RIP value.
                    sbKeyUrl = new StringBuilder(AbComConst.REG_MAX_KEY_SIZE);
                    // Unlike the client folder, a missing RIP install folder is tolerated and
                    // recorded as a null RipPath.
                    if (NtComDllCtrl.GetSzEntry(AbComConst.REG_LOCAL_MACHINE, regPath, AbComConst.REG_KEY_INSTALLDIR, sbKeyUrl) != AbComConst.NT_SUCCESS)
                    {
                        ActionInfoLauncher.Instance.RipPath = null;
                    }
                    else
                    {
                        ActionInfoLauncher.Instance.RipPath = sbKeyUrl.ToString();
                    }
                }
                else
                {
                    // launcherのモジュール名を取得
                    a_strAssemName = Assembly.GetExecutingAssembly().Location;
                    // ZenravikClientのbinディレクトリ
                    a_strAssemName = Path.GetDirectoryName(a_strAssemName);
                    // ZenravikClientのホームディレクトリ
                    ActionInfoLauncher.Instance.ZenravikClientPath = (Directory.GetParent(a_strAssemName)).ToString();
                    string strDat = null;
                    UTF8Encoding enc = new UTF8Encoding(false);
                    oRegFileAccess = new RegFileAccess();
                    // The RIP folder is taken from the first line of a file named after
                    // REG_KEY_INSTALLDIR inside ProductsInfoDirPath, read as UTF-8 with no byte
                    // order mark, and stored as whatever Read1Line hands back.
                    oRegFileAccess.Read1Line(InitData.Instance.ProductsInfoDirPath + "\\" + AbComConst.REG_KEY_INSTALLDIR, enc, out strDat);
                    ActionInfoLauncher.Instance.RipPath = strDat;
                }

                ret = true;
            }
            catch (EllerenException e)
            {
                // The EllerenException thrown above carries its own output mode and message, and
                // NtOutwithMode reports it that way.
                e.NtOutwithMode();
            }
            catch (Exception sytemEx)
            {
                domiwsException.SetParameter(sytemEx.Message);
                // Any other exception is reported in a dialog with its message; ret stays false.
                domiwsException.NtErrOutWithDialog();
            }
            finally
            {
                // Runs on success and on failure, so each Start line in the log has a matching End
                // line.
                domiwsException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return ret;
        }

        /// <summary>
        /// All four checks always run, because three of them load PropResource sets as a side
        /// effect. The RIP version is then reconciled only if all four pass. A missing item is not
        /// an error here and still returns true; only a failed reconcile returns false.
        /// </summary>
        public bool RegistryInitialize()
        {
            // 戻り値
            bool ret = false;
            // 本関数中で使用する変数
            bool isRegRipVer = false;
            bool isCopyCatinfo = false;
            bool isCutRes = false;
            bool isPrnRes = false;

            EllerenException myException = new EllerenException(i_className + "(RegistryInitialize)");

            try
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                /*  Registry 情報チェック */
                // Ripバージョン情報の確認
                isRegRipVer = isRegRipVersion();
                // 環境情報共有用ファイルの確認
                isCopyCatinfo = isCopyCatInfo();
                // Cut仕様ファイルの確認
                isCutRes = isCutResource();
                // Prn仕様ファイルの確認
                isPrnRes = isPrnResource();

                // 環境情報設定
                if (isRegRipVer)
                {
                    // Nesting means any single false check skips checkAndRewriteRipVersion
                    // entirely.
                    if (isCopyCatinfo)
                    {
                        if (isCutRes)
                        {
                            if (isPrnRes)
                            {
                                // 環境情報設定の確認
                                if (!checkAndRewriteRipVersion())
                                {
                                    myException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Error :RegistryInitialize()");
                                    // The throw skips ret = true, so RegistryInitialize reports
                                    // false after logging the error.
                                    throw myException;
                                }
                            }
                        }
                    }
                }

                ret = true;
            }
            catch (EllerenException e)
            {
                e.NtOutwithMode();
            }
            catch (Exception sytemEx)
            {
                myException.SetParameter(sytemEx.Message);
                myException.NtErrOutWithDialog();
            }
            finally
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return ret;
        }

        /// <summary>
        /// True only when the RIP version entry exists under the RLP key in HKLM; a missing entry
        /// or any caught error gives false.
        /// </summary>
        private bool isRegRipVersion()
        {
            // 本関数中で使用する変数
            string regPath;
            // 戻り値
            bool ret = false;

            EllerenException myException = new EllerenException(i_className + "(isRegRipVersion)");

            try
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                /*  Registry 情報チェック */
                regPath = InitData.Instance.RegRLP;
                // RLP_ADMIN_CHECK_USERS is passed through to IsExistEntry unchanged, as in every
                // other entry call on i_oRegFileAccess in this class.
                if (i_oRegFileAccess.IsExistEntry
                    (AbComConst.RLP_ADMIN_CHECK_USERS, AbComConst.REG_LOCAL_MACHINE, regPath, AbComConst.REG_KEY_RIP_VERSION))
                {
                    ret = true;
                }
            }
            catch (EllerenException e)
            {
                e.NtOutwithMode();
            }
            catch (Exception sytemEx)
            {
                myException.SetParameter(sytemEx.Message);
                myException.NtErrOutWithDialog();
            }
            finally
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return ret;
        }

        /// <summary>
        /// Reads the stored RIP version line and acts only when both the copy-cat and Prn
        /// RipVersion differ from the default. In that case, if either value after
        /// CodeString(false, ...) differs from the line read, both sets get the line after
        /// CodeString(true, ...) and are saved. Returns false only when the line cannot be read or
        /// an error is caught.
        /// </summary>
        private bool checkAndRewriteRipVersion()
        {
            // 本関数中で使用する変数
            string gName;
            // 戻り値
            bool ret = false;
            // RIPバージョン情報
            string strRipVersion = "";
            string a_RegString;
            string a_RegString2;
            string a_RegString3;
            PropResourceIO oPropResource;

            EllerenException myException = new EllerenException(i_className + "(checkAndRewriteRipVersion)");

            try
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // コントロールファイルのフルパス名を作成
                gName = i_oRegFileAccess.GetRegFileName(InitData.Instance.RegRLP, AbComConst.REG_KEY_RIP_VERSION);
                // レジストリ読み込み
                if (!i_oRegFileAccess.Read1Line(gName, out strRipVersion))
                {
                    // Without the stored version there is nothing to compare against, so the
                    // method aborts and returns false.
                    string str = "Cannot read the registory of Rip version.";
                    myException.SetParameter(EllerenException.OUT_MODE_ERROUT, str);
                    throw myException;
                }

                // コントロール情報の書き込み確認
                if ((PropResource.propCopyCat.propRipVersion != PropResource.propResourceDef.propRipVersion) &&
                    (PropResource.propRipPrn.propRipVersion != PropResource.propResourceDef.propRipVersion))
                {
                    // OPTからの情報をコードに
                    CodeCtrl.CodeString(false, AbComConst.CODE_FLG3_PARAM, PropResource.propCopyCat.propRipVersion, out a_RegString2);
                    CodeCtrl.CodeString(false, AbComConst.CODE_FLG3_PARAM, PropResource.propRipPrn.propRipVersion, out a_RegString3);

                    // OR means one mismatch is enough: if the copy-cat value matches the line but
                    // the Prn value does not, both sets are still rewritten with the same
                    // converted line.
                    if ((strRipVersion.ToString() != a_RegString2) || (strRipVersion.ToString() != a_RegString3))
                    {
                        // The line read from storage is converted in the true direction before it
                        // is stored, the opposite direction to the comparison above.
                        CodeCtrl.CodeString(true, AbComConst.CODE_FLG3_PARAM, strRipVersion, out a_RegString);
                        PropResource.propCopyCat.propRipVersion = a_RegString;
                        PropResource.propRipPrn.propRipVersion = a_RegString;
                        // 情報をPuroprtyへ保有
                        oPropResource = new PropResourceIO();
                        // The copy-cat set is saved by ModeElleren and the Prn set by RegRLP, the
                        // same keys their Setup calls used when loading them.
                        oPropResource.SavePropCopyCat(InitData.Instance.ModeElleren);
                        oPropResource.SavePropRipPrn(InitData.Instance.RegRLP);
                    }
                }

                ret = true;
            }
            catch (EllerenException e)
            {
                e.NtOutwithMode();
            }
            catch (Exception sytemEx)
            {
                myException.SetParameter(sytemEx.Message);
                myException.NtErrOutWithDialog();
            }
            finally
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return ret;
        }

        /// <summary>
        /// Handles two exclusive cases, both requiring the Cut and Prn DLLs and a Prn set still at
        /// defaults. With no ELLEREN setting entry and copy-cat info present, the Prn and Cut sets
        /// are rebuilt from copy-cat. With the entry present and copy-cat info absent, copy-cat is
        /// saved and the entry deleted. Every other combination does nothing and returns true.
        /// </summary>
        public bool ResourceInitiallize()
        {
            // 戻り値
            bool ret = false;
            // 本関数中で使用する変数
            bool isRegELLEREN = false;
            bool isCopyCatinfo = false;
            bool isCutRes = false;
            bool isPrnRes = false;
            // Holds the error text for a failed registry delete.
            string strDat = null;

            EllerenException myException = new EllerenException(i_className + "(ResourceInitiallize)");

            try
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");


                /*  Registry 情報チェック */
                // Registry情報確認
                if (isRegEllerenSetting())
                {
                    isRegELLEREN = true;
                }
                // 環境情報共有用ファイルの確認
                if (isCopyCatInfo())
                {
                    isCopyCatinfo = true;
                }
                // Cut仕様ファイルの確認
                if (isCutResource())
                {
                    isCutRes = true;
                }
                // Prn仕様ファイルの確認
                if (isPrnResource())
                {
                    isPrnRes = true;
                }

                // Initデータ
                if (!isRegELLEREN)
                {
                    // First case: there is no setting entry, but copy-cat info exists and the Prn
                    // set is still default, so reWriteResource copies the copy-cat values into Prn
                    // and Cut; its result is not checked.
                    if (isCopyCatinfo)
                    {
                        if (isCutRes)
                        {
                            if (isPrnRes)
                            {
                                if (isDefResource())
                                {
                                    // 環境情報の復旧
                                    reWriteResource();
                                }
                            }
                        }
                    }
                }

                if (isRegELLEREN)
                {
                    // Second case: the setting entry exists but copy-cat info does not, so
                    // isCopyCatInfo did not run SetupPropCopyCat, and the save below writes
                    // whatever propCopyCat already held.
                    if (!isCopyCatinfo)
                    {
                        if (isCutRes)
                        {
                            if (isPrnRes)
                            {
                                if (isDefResource())
                                {
                                    // 環境情報の復旧
                                    PropResourceIO oPropResource = new PropResourceIO();
                                    // Saving happens before the delete, so the copy-cat data is
                                    // written even if the delete then fails and the method returns
                                    // false.
                                    oPropResource.SavePropCopyCat(InitData.Instance.ModeElleren);
                                    // レジストリー削除
                                    if (i_oRegFileAccess.DelEntry(AbComConst.RLP_ADMIN_CHECK_USERS, AbComConst.REG_LOCAL_MACHINE, AbComConst.REG_KEY_ROOT, AbComConst.REG_KEY_ELLEREN_SETTING) != AbComConst.NT_SUCCESS)
                                    {
                                        // A failed delete of the ELLEREN setting entry under
                                        // REG_KEY_ROOT aborts the method with false.
                                        strDat = "Error : Delete registry(Install info)";
                                        myException.SetParameter(EllerenException.OUT_MODE_ERROUT, strDat);
                                        throw myException;
                                    }
                                }
                            }
                        }
                    }
                }

                // Reached when neither case applied or the chosen case finished without an error.
                ret = true;
            }
            catch (EllerenException e)
            {
                e.NtOutwithMode();
            }
            catch (Exception sytemEx)
            {
                myException.SetParameter(sytemEx.Message);
                myException.NtErrOutWithDialog();
            }
            finally
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return ret;
        }

        /// <summary>
        /// True only when the ELLEREN setting entry exists directly under REG_KEY_ROOT in HKLM; its
        /// absence or any caught error gives false.
        /// </summary>
        private bool isRegEllerenSetting()
        {
            // 本関数中で使用する変数
            string regPath;
            // 戻り値
            bool ret = false;

            EllerenException myException = new EllerenException(i_className + "(isRegEllerenSetting)");

            try
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                /*  Registry 情報チェック */
                regPath = AbComConst.REG_KEY_ROOT;
                if (i_oRegFileAccess.IsExistEntry
                    (AbComConst.RLP_ADMIN_CHECK_USERS, AbComConst.REG_LOCAL_MACHINE, regPath, AbComConst.REG_KEY_ELLEREN_SETTING))
                {
                    ret = true;
                }
            }
            catch (EllerenException e)
            {
                e.NtOutwithMode();
            }
            catch (Exception sytemEx)
            {
                myException.SetParameter(sytemEx.Message);
                myException.NtErrOutWithDialog();
            }
            finally
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return ret;
        }

        /// <summary>
        /// Besides answering whether the environment info is present, this loads the copy-cat set
        /// for the current ModeElleren, and only when the check passes.
        /// </summary>
        private bool isCopyCatInfo()
        {
            // 戻り値
            bool ret = false;
            // 本関数中で使用する変数
            PropResourceIO oPropResource;

            EllerenException myException = new EllerenException(i_className + "(isCopyCatInfo)");

            try
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 環境情報共有用ファイルの確認
                oPropResource = new PropResourceIO();
                // A false check leaves propCopyCat untouched, which ResourceInitiallize's second
                // case relies on.
                if (oPropResource.CheckEllerenEnvInfo())
                {
                    oPropResource.SetupPropCopyCat(InitData.Instance.ModeElleren);
                    ret = true;
                }
                else
                {
                    ret = false;
                }
            }
            catch (EllerenException e)
            {
                e.NtOutwithMode();
            }
            catch (Exception sytemEx)
            {
                myException.SetParameter(sytemEx.Message);
                myException.NtErrOutWithDialog();
            }
            finally
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return ret;
        }

        /// <summary>
        /// True when the Cut DLL exists in the resource DLL folder; in that case the Cut set is
        /// also loaded into PropResource from RegRLP.
        /// </summary>
        private bool isCutResource()
        {
            string filePath = null;
            // 戻り値
            bool ret = false;

            EllerenException myException = new EllerenException(i_className + "(isCutResource)");

            try
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                PropResourceIO oPropResource = new PropResourceIO();
                // createResourceDllPath handles its own errors and returns null on failure, so
                // null here ends this check with false through the catch.
                if ((filePath = createResourceDllPath()) == null)
                {
                    throw myException;
                }
                // The file name is built by joining four constants in order, after a backslash.
                filePath = filePath + "\\" + AbComConst.ZENRAVIK_CUTDLL_NAME1 + AbComConst.ZENRAVIK_CUTDLL_NAME2
                            + AbComConst.ZENRAVIK_CUTDLL_NAME3 + AbComConst.ZENRAVIK_CUTDLL_NAME4;
                if (System.IO.File.Exists(filePath))
                {
                    // The Cut set is loaded only when the DLL is present, so later reads of
                    // propRipCut see loaded values only after a true result here.
                    oPropResource.SetupPropRipCut(InitData.Instance.RegRLP);
                    ret = true;
                }
                else
                {
                    ret = false;
                }
            }
            catch (EllerenException e)
            {
                e.NtOutwithMode();
            }
            catch (Exception sytemEx)
            {
                myException.SetParameter(sytemEx.Message);
                myException.NtErrOutWithDialog();
            }
            finally
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return ret;
        }

        /// <summary>
        /// Same as isCutResource but for the Prn DLL and propRipPrn: true when the file exists,
        /// with the Prn set loaded from RegRLP.
        /// </summary>
        private bool isPrnResource()
        {
            // 戻り値
            bool ret = false;
            // 本関数中で使用する変数
            string filePath;

            EllerenException myException = new EllerenException(i_className + "(isPrnResource)");

            try
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                PropResourceIO oPropResource = new PropResourceIO();
                // A null folder from createResourceDllPath makes this check false.
                if ((filePath = createResourceDllPath()) == null)
                {
                    throw myException;
                }
                filePath = filePath + "\\" + AbComConst.ZENRAVIK_PRNDLL_NAME1 + AbComConst.ZENRAVIK_PRNDLL_NAME2
                            + AbComConst.ZENRAVIK_PRNDLL_NAME3 + AbComConst.ZENRAVIK_PRNDLL_NAME4;
                if (System.IO.File.Exists(filePath))
                {
                    // The Prn set is loaded only when the DLL is present, so isDefResource and
                    // reWriteResource see loaded Prn values only after a true result here.
                    oPropResource.SetupPropRipPrn(InitData.Instance.RegRLP);
                    ret = true;
                }
                else
                {
                    ret = false;
                }
            }
            catch (EllerenException e)
            {
                e.NtOutwithMode();
            }
            catch (Exception sytemEx)
            {
                myException.SetParameter(sytemEx.Message);
                myException.NtErrOutWithDialog();
            }
            finally
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return ret;
        }

        /// <summary>
        /// Copies shared values from copy-cat into Prn and Cut, then saves Prn and Cut in that
        /// order. A failed Prn save stops before Cut is saved; true means both saves succeeded.
        /// </summary>
        private bool reWriteResource()
        {
            // 本関数中で使用する変数
            string Str;
            // 戻り値
            bool ret = false;

            EllerenException myException = new EllerenException(i_className + "(reWriteResource)");

            try
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                PropResourceIO oPropResource = new PropResourceIO();
                // Prn takes AuthDate, CancelKey, LocaleID, PcID, ProductNo, RipVersion and
                // SerialKey from copy-cat.
                PropResource.propRipPrn.propAuthDate = PropResource.propCopyCat.propAuthDate;
                PropResource.propRipPrn.propCancelKey = PropResource.propCopyCat.propCancelKey;
                // FormatVersion is not copied from copy-cat; each set gets its own
                // propMyFormatVersion.
                PropResource.propRipPrn.propFormatVersion = PropResource.propRipPrn.propMyFormatVersion;
                PropResource.propRipPrn.propLocaleID = PropResource.propCopyCat.propLocaleID;
                PropResource.propRipPrn.propPcID = PropResource.propCopyCat.propPcID;
                PropResource.propRipPrn.propProductNo = PropResource.propCopyCat.propProductNo;
                PropResource.propRipPrn.propRipVersion = PropResource.propCopyCat.propRipVersion;
                PropResource.propRipPrn.propSerialKey = PropResource.propCopyCat.propSerialKey;

                // Cut takes only CancelKey from copy-cat, plus its own format version.
                PropResource.propRipCut.propCancelKey = PropResource.propCopyCat.propCancelKey;
                PropResource.propRipCut.propFormatVersion = PropResource.propRipCut.propMyFormatVersion;

                // Prn must save before Cut is attempted, so a Prn failure leaves the Cut file
                // unchanged.
                if (!oPropResource.SavePropRipPrn(InitData.Instance.RegRLP))
                {
                    Str = "Error Rewrite infomation of the PrnResource.";
                    myException.SetParameter(EllerenException.OUT_MODE_ERROUT, Str);
                    throw myException;
                }
                if (!oPropResource.SavePropRipCut(InitData.Instance.RegRLP))
                {
                    Str = "Error Rewrite infomation of the CutResource.";
                    myException.SetParameter(EllerenException.OUT_MODE_ERROUT, Str);
                    throw myException;
                }

                ret = true;
            }
            catch (EllerenException e)
            {
                e.NtOutwithMode();
            }
            catch (Exception sytemEx)
            {
                myException.SetParameter(sytemEx.Message);
                myException.NtErrOutWithDialog();
            }
            finally
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return ret;
        }

        /// <summary>
        /// True only if each checked Prn field equals propResourceDef, and the Cut CancelKey equals
        /// either the default or the copy-cat value. The first mismatch is thrown with the field
        /// name and reported through NtOutwithMode, then the method returns false.
        /// </summary>
        private bool isDefResource()
        {
            // 戻り値
            bool ret = false;

            EllerenException myException = new EllerenException(i_className + "(isDefResource)");

            try
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // Checks run in a fixed order and stop at the first mismatch, so the message names
                // only that one field.
                if (PropResource.propRipPrn.propAuthDate != PropResource.propResourceDef.propAuthDate)
                {
                    myException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Not default :AuthDate(Prn)");
                    throw myException;
                }
                if (PropResource.propRipPrn.propCancelKey != PropResource.propResourceDef.propCancelKey)
                {
                    myException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Not default :CancelKey(Prn)");
                    throw myException;
                }
                if (PropResource.propRipPrn.propLocaleID != PropResource.propResourceDef.propLocaleID)
                {
                    myException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Not default :LocaleID(Prn)");
                    throw myException;
                }
                if (PropResource.propRipPrn.propPcID != PropResource.propResourceDef.propPcID)
                {
                    myException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Not default :PcID(Prn)");
                    throw myException;
                }
                if (PropResource.propRipPrn.propProductNo != PropResource.propResourceDef.propProductNo)
                {
                    myException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Not default :ProductNo(Prn)");
                    throw myException;
                }
                if (PropResource.propRipPrn.propRipVersion != PropResource.propResourceDef.propRipVersion)
                {
                    myException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Not default :RipVersion(Prn)");
                    throw myException;
                }
                if (PropResource.propRipPrn.propSerialKey != PropResource.propResourceDef.propSerialKey)
                {
                    myException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Not default :SerialKey(Prn)");
                    throw myException;
                }

                // Both comparisons are evaluated with &, and the check fails only when both are
                // true. Example: Cut key "K", default "", copy-cat "K" gives true & false = false,
                // so it passes; copy-cat "J" gives true & true, so it fails.
                if (PropResource.propRipCut.propCancelKey != PropResource.propResourceDef.propCancelKey &
                        PropResource.propRipCut.propCancelKey != PropResource.propCopyCat.propCancelKey)
                {
                    myException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Not default :CancelKey(Cut)");
                    throw myException;
                }

                // Every field matched, so the Prn set is treated as untouched defaults.
                ret = true;
            }
            catch (EllerenException e)
            {
                e.NtOutwithMode();
            }
            catch (Exception sytemEx)
            {
                myException.SetParameter(sytemEx.Message);
                myException.NtErrOutWithDialog();
            }
            finally
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return ret;
        }

        // その他クラス
        private string createResourceDllPath()
        {
            // Returns the folder holding the resource DLLs, or null when it cannot be found.
            // Callers treat null as failure.
            RegFileAccess regFileObj = null;
            // 戻り値
            string dataPath = null;
            // 本関数中に使用する変数
            string Str;

            EllerenException myException = new EllerenException(i_className + "(createResourceDllPath)");

            try
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // With AcsHKLM the folder is the BinDir value under the RLP key; a missing key or
                // value aborts before dataPath is assigned, so null is returned.
                if (InitData.Instance.AcsHKLM)
                {
                    if (!NtComDllCtrl.IsExistKey(AbComConst.REG_LOCAL_MACHINE, InitData.Instance.RegRLP))
                    {
                        Str = "Not exist registry key.(" + InitData.Instance.RegRLP + ")";
                        myException.SetParameter(EllerenException.OUT_MODE_ERROUT, Str);
                        throw myException;
                    }

                    StringBuilder pKeyUrl = new StringBuilder(AbComConst.REG_MAX_KEY_SIZE);
                    // The builder is sized to REG_MAX_KEY_SIZE to receive the value text.
                    if (NtComDllCtrl.GetSzEntry(AbComConst.REG_LOCAL_MACHINE, InitData.Instance.RegRLP, AbComConst.REG_KEY_BINDIR, pKeyUrl) != AbComConst.NT_SUCCESS)
                    {
                        Str = "Registry value not get.(" + InitData.Instance.RegRLP + " " + AbComConst.REG_KEY_BINDIR + ")";
                        myException.SetParameter(EllerenException.OUT_MODE_ERROUT, Str);
                        throw myException;
                    }
                    dataPath = pKeyUrl.ToString();
                }
                else
                {
                    // For the six listed modes the products info folder itself is the DLL folder;
                    // any other mode reads the folder from a file.
                    if ((InitData.Instance.ModeElleren == AbComConst.MODE_SIMPLEPOPEXE) || (InitData.Instance.ModeElleren == AbComConst.MODE_SIMPLEPOP_LICENSE) || (InitData.Instance.ModeElleren == AbComConst.MODE_SIMPLEPOP_UNINST_LICENSE)
                        || (InitData.Instance.ModeElleren == AbComConst.MODE_CAMLINK2EXE) || (InitData.Instance.ModeElleren == AbComConst.MODE_CAMLINK2_LICENSE) || (InitData.Instance.ModeElleren == AbComConst.MODE_CAMLINK2_UNINST_LICENSE))
                    {
                        dataPath = InitData.Instance.ProductsInfoDirPath;
                    }
                    else
                    {
                        regFileObj = new RegFileAccess();
                        UTF8Encoding enc = new UTF8Encoding(false);
                        // The folder is the first line of a file named after REG_KEY_BINDIR in
                        // ProductsInfoDirPath, read as UTF-8 without a byte order mark.
                        regFileObj.Read1Line(InitData.Instance.ProductsInfoDirPath + "\\" + AbComConst.REG_KEY_BINDIR, enc, out dataPath);
                    }
                }
            }
            catch (EllerenException e)
            {
                e.NtOutwithMode();
            }
            catch (Exception sytemEx)
            {
                myException.SetParameter(sytemEx.Message);
                myException.NtErrOutWithDialog();
            }
            finally
            {
                myException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            // dataPath starts as null, so a failure before it is assigned returns null.
            return dataPath;
        }
    }
}

/*
 * Works out which locale ID to use for four kinds of content (license, program, profile, firmware)
 * by combining the PC's UI culture with lists read from a text file. A single lazily created
 * instance holds the language fields and the four lists. The first use of propGetRocaleid,
 * propGetRocaleLangid or GetRocaleIDList runs initLocaleID, which reads the culture through
 * getLang and then the list file through readLocaleList. ConvertRocaleID then picks the full
 * culture name, the two-letter language, or the list's first entry. Failures are reported through
 * EllerenException and not thrown to callers, so results can be null.
 */
using NorreRa.EllerenExcept;
using NorreRa.ComConst;
using NorreRa.Initialize;
using NorreRa.NtComDll;

using System;
using System.Collections;
using System.Globalization;
using System.IO;
using System.Text;
using System.Reflection;

namespace NorreRa.Env.Locale
{
    /// <summary>
    /// LocaleID取得クラス
    /// </summary>
    public class LocaleID
    {
        private static LocaleID objLocaleID;      // 自身のインスタンス
        private ArrayList licenseLocaleList;      // ライセンスLocaleリスト
        private ArrayList programLocaleList;      // プログラムLocaleリスト
        private ArrayList profileLocaleList;      // プロファイルLocaleリスト
        private ArrayList firmwareLocaleList;     // ユニットファームウェアLocaleリスト
        /// <summary>
        /// Registry path of the install folder. It is read only when InitData.Instance.AcsHKLM is
        /// true, and gets a default on first read if propRegKey was not set before.
        /// </summary>
        private string regKeyName = null;         // レジストリキー
        private string i_className = "LocaleID";
        //==============================================
        // ユニットLocale取得に必要な情報
        //==============================================
        private string langID = null;             // 言語情報
        private string twoLangID = null;          // 言語情報(2ﾊﾞｲﾄ)
        /// <summary>
        /// Appended to every list when readLocaleList returns false, so each list then holds at
        /// least this entry.
        /// </summary>
        private string defLocaleID = "en";        // デフォルトLocale情報
        // =================================================================
        /// <summary>
        /// ライセンス情報リスト選択用情報
        /// </summary>
        public enum programList { License, Program, Profile, firmware };
        // =================================================================
        /// <summary>
        /// コンストラクタ
        /// </summary>
        private LocaleID()
        {
        }
        /// <summary>
        /// LocaleIDリスト取得
        /// 取得に失敗した時は、デフォルトID
        /// </summary>
        private void initLocaleID()
        {
            // One instance per method serves both as the start/end tracer and as the error object;
            // whatever is caught is reported here and not rethrown, so the lists may stay empty or
            // partly filled.
            EllerenException e1 = new EllerenException(this.i_className + "(initLocaleID)");
            try
            {
                e1.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
                // All four lists are replaced, so calling this again discards earlier contents and
                // rereads the file.
                this.licenseLocaleList = new ArrayList();
                this.licenseLocaleList.Clear();
                this.programLocaleList = new ArrayList();
                this.programLocaleList.Clear();
                this.profileLocaleList = new ArrayList();
                this.profileLocaleList.Clear();
                this.firmwareLocaleList = new ArrayList();
                this.firmwareLocaleList.Clear();

				// getLang runs first so langID and twoLangID are set even when the list file
				// cannot be read.
				this.getLang();
                if (!this.readLocaleList())
                {
                    // If reading failed after some lines were added, the default is appended after
                    // them instead of replacing them; e.g. a file that failed after "License=ja"
                    // leaves the license list as ja, en.
                    this.licenseLocaleList.Add(this.defLocaleID);
                    this.programLocaleList.Add(this.defLocaleID);
                    this.profileLocaleList.Add(this.defLocaleID);
                    this.firmwareLocaleList.Add(this.defLocaleID);
                }
            }
            catch (EllerenException e2)
            {
                e2.NtOutwithMode();
            }
            catch (Exception e3)
            {
                e1.SetParameter(e3.Message);
                e1.NtErrOutWithDialog();
            }
            finally
            {
                e1.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }
        }

        /// <summary>
        /// パソコンのロケール情報を取得
        /// </summary>
        private void getLang()
        {
            EllerenException e1 = new EllerenException(this.i_className + "(getLang)");
            try
            {
                e1.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
                CultureInfo ci = CultureInfo.CurrentUICulture;
                // Name is the full culture tag such as "ja-JP", and TwoLetterISOLanguageName gives
                // "ja" for it; ConvertRocaleID tries them in that order.
                this.langID = ci.Name;
                this.twoLangID = ci.TwoLetterISOLanguageName;
            }
            catch (EllerenException e2)
            {
                e2.NtOutwithMode();
            }
            catch (Exception e3)
            {
                e1.SetParameter(e3.Message);
                e1.NtErrOutWithDialog();
            }
            finally
            {
                e1.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }
        }
        /// <summary>
        /// Localeリストファイル読み込み
        /// </summary>
        private bool readLocaleList()
        {
            bool ret = false;
            string errMsg = null;

            string fileName = null;
            string installDir = null;
            string[] splitl1 = { "=" };
            string[] splitl2 = { "," };
            string new_line = null;

            EllerenException e1 = new EllerenException(this.i_className + "(readLocaleList)");
            try
            {
                e1.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
                StringBuilder sbValue = null;
                // MIWSのインストール先の取得
                if (InitData.Instance.AcsHKLM)
                {
                    // A key set earlier through propRegKey takes precedence over the default root
                    // plus web key.
                    if (this.regKeyName == null)
                    {
                        this.regKeyName = AbComConst.REG_KEY_ROOT + AbComConst.REG_KEY_DEF_WEB;
                    }
                    sbValue = new StringBuilder(AbComConst.REG_MAX_KEY_SIZE);
                    // Any result other than NT_SUCCESS stops here. The throw lands in the outer
                    // catch, which writes to the error log because the mode was just set to
                    // OUT_MODE_ERROUT, and the method returns false.
                    if (NtComDllCtrl.GetSzEntry(AbComConst.REG_LOCAL_MACHINE, this.regKeyName, 
                                            AbComConst.REG_KEY_INSTALLDIR, sbValue) != AbComConst.NT_SUCCESS)
                    {
                        e1.SetParameter(EllerenException.OUT_MODE_ERROUT, "Error - Cannot read install folder.[" + this.regKeyName + "]");
                        throw e1;
                    }
                    // The registry value is taken as the install folder, and the list file is
                    // looked for in its Env subfolder.
                    installDir = sbValue.ToString() + "\\Env\\";
                }
                else
                {
                    // Without HKLM access the install folder is the parent of the folder holding
                    // this assembly: for ...\App\bin\X.dll this gives ...\App\Env\.
                    string CodeBase = Assembly.GetExecutingAssembly().Location;
                    CodeBase = Path.GetDirectoryName(CodeBase);
                    CodeBase =  Directory.GetParent(CodeBase).ToString();
                    installDir = CodeBase + "\\Env\\";
                }

                fileName = installDir + "rocaleIDList.txt";
                // コンフィグｸﾗｽへ、ロケールリストの読み込み
                // 存在しなければ、ｴﾗｰﾒｯｾｰｼﾞを出す。
                StreamReader reader = new StreamReader(fileName, Encoding.UTF8);
                try
                {
                    if (File.Exists(fileName))
                    {
                        // Lines starting with # and empty lines are skipped; a line of only spaces
                        // is not empty and goes on to parsing.
                        while ((new_line = reader.ReadLine()) != null)
                        {
                            // 行頭の記号が"#"以外を取得
                            // さらに空行以外を取得
                            if (false == new_line.StartsWith("#") && new_line != "")
                            {
                                // Splits on the first '=' only, so "License=en,ja" gives "License"
                                // and "en,ja". A keyword line with nothing after '=' keeps a
                                // single entry, so indexing [1] below throws, the inner catch
                                // shows an error dialog, and ret stays false.
                                string[] splitRecord = new_line.Split(splitl1, 2, StringSplitOptions.RemoveEmptyEntries);
                                // Keys are matched case-sensitively. Lines with any other key are
                                // ignored, and a repeated key appends to the same list.
                                if (splitRecord[0] == "License")
                                {
                                    // Entries are split on ',' and empty ones are dropped but not
                                    // trimmed: "en,,ja" adds en and ja, while "en, ja" adds " ja"
                                    // with its leading space.
                                    string[] tmpList = splitRecord[1].Split(splitl2, StringSplitOptions.RemoveEmptyEntries);
                                    for (int loopCnt = 0; loopCnt < tmpList.Length; loopCnt++)
                                    {
                                        this.licenseLocaleList.Add(tmpList[loopCnt]);
                                    }
                                }
                                else if (splitRecord[0] == "Program")
                                {
                                    string[] tmpList = splitRecord[1].Split(splitl2, StringSplitOptions.RemoveEmptyEntries);
                                    for (int loopCnt = 0; loopCnt < tmpList.Length; loopCnt++)
                                    {
                                        this.programLocaleList.Add(tmpList[loopCnt]);
                                    }
                                }
                                else if (splitRecord[0] == "Profile")
                                {
                                    string[] tmpList = splitRecord[1].Split(splitl2, StringSplitOptions.RemoveEmptyEntries);
                                    for (int loopCnt = 0; loopCnt < tmpList.Length; loopCnt++)
                                    {
                                        this.profileLocaleList.Add(tmpList[loopCnt]);
                                    }
                                }
                                else if (splitRecord[0] == "Firmware")
                                {
                                    string[] tmpList = splitRecord[1].Split(splitl2, StringSplitOptions.RemoveEmptyEntries);
                                    for (int loopCnt = 0; loopCnt < tmpList.Length; loopCnt++)
                                    {
                                        this.firmwareLocaleList.Add(tmpList[loopCnt]);
                                    }
                                }
                            }
                        }
                    }
                    else
                    {
                        errMsg = "Error - Cannot read this file.[" + fileName + "]";
                        e1.SetParameter(EllerenException.OUT_MODE_ERROUT, errMsg);
                        throw e1;
                    }
                    // Reached only when every line was read without an exception, which is the
                    // only way this method returns true.
                    ret = true;
                }
                catch (EllerenException e2)
                {
                    e2.NtOutwithMode();
                }
                catch (Exception e3)
                {
                    e1.SetParameter(e3.Message);
                    e1.NtErrOutWithDialog();
                }
                finally
                {
                    // Closes the reader whether parsing succeeded or not; the outer finally still
                    // writes the end log line afterwards.
                    reader.Close();
                }
            }
            catch (EllerenException e2)
            {
                e2.NtOutwithMode();
            }
            catch (Exception e3)
            {
                e1.SetParameter(e3.Message);
                e1.NtErrOutWithDialog();
            }
            finally
            {
                e1.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }
            return ret;
        }

        /// <summary>
        /// 利用するレジストリキーを設定する
        /// </summary>
        public string propRegKey
        {
            set
            {
                this.regKeyName = value;
            }
        }
        /// <summary>
        /// ユニットLocaleID変数を取得
        /// </summary>
        public string propGetRocaleid
        {
            get
            {
                // langID stays null only until initLocaleID has run getLang successfully; each
                // call in that state reruns the whole initialisation, including rereading the
                // file.
                if (this.langID == null)
                {
                    this.initLocaleID();
                }
                return this.langID;
            }
        }
        /// <summary>
        /// ユニットLocaleID変数を取得
        /// </summary>
        public string propGetRocaleLangid
        {
            get
            {
                if (this.twoLangID == null)
                {
                    this.initLocaleID();
                }
                return twoLangID;
            }
        }

        /// <summary>
        /// LocaleIDｸﾗｽ自身のインスタンスを返す
        /// </summary>
        public static LocaleID getInstance
        {
            get
            {
                // Created on first access and reused afterwards; the constructor does no work, so
                // nothing is read until a getter or method needs the data.
                if (LocaleID.objLocaleID == null)
                {
                    LocaleID.objLocaleID = new LocaleID();
                }
                return LocaleID.objLocaleID;
            }
        }
        /// <summary>
        /// リストを返す
        /// </summary>
        public ArrayList GetRocaleIDList(programList info)
        {
            // If any list is missing, all four are rebuilt together, which also refreshes the
            // language fields.
            if (this.licenseLocaleList == null || this.programLocaleList == null
                || this.profileLocaleList == null || this.firmwareLocaleList == null)
            {
                this.initLocaleID();
            }

            if (info == programList.License)
            {
                return licenseLocaleList;
            }
            else if (info == programList.Program)
            {
                return programLocaleList;
            }
            else if (info == programList.Profile)
            {
                return profileLocaleList;
            }
            else if (info == programList.firmware)
            {
                return firmwareLocaleList;
            }
            // Only reached for a programList value outside the four named members.
            return null;
        }
        /// <summary>
        /// LocaleIDをリストから取得して返す
        /// </summary>
        /// <returns>Locale ID</returns>
        public string ConvertRocaleID(programList info)
        {
            ArrayList rocaleIDList;
            string rocaleid = null;
            EllerenException e1 = new EllerenException(this.i_className + "(ConvertRocaleID)");
            try
            {
                e1.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                rocaleIDList = this.GetRocaleIDList(info);
                // An empty list is written to the error log and null is returned.
                if (rocaleIDList.Count == 0)
                {
                    e1.SetParameter(EllerenException.OUT_MODE_ERROUT, "Can not read Rocale List.");
                    throw e1;
                }
                // Matching uses ArrayList.Contains, that is, exact case-sensitive string equality.
                // Example: culture fr-CA with list en,fr has no fr-CA, but fr matches, so fr is
                // returned; culture de-DE with the same list falls back to en, the first entry.
                if (rocaleIDList.Contains(this.propGetRocaleid))
                {
                    rocaleid = this.propGetRocaleid;
                }
                else if (rocaleIDList.Contains(this.propGetRocaleLangid))
                {
                    rocaleid = this.propGetRocaleLangid;
                }
                else
                {
                    rocaleid = (string)rocaleIDList[0];
                }
            }
            catch (EllerenException e2)
            {
                e2.NtOutwithMode();
            }
            catch (Exception e3)
            {
                e1.SetParameter(e3.Message);
                e1.NtErrOutWithDialog();
            }
            finally
            {
                e1.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }
            // Null whenever an error was reported above, so callers have to handle that case.
            return rocaleid;
        }
    }
}

/*
 * Builds a string table for the current UI language from a localisation spreadsheet. getLang
 * records the culture names, and getLocalizeFolderPath and getFilePath locate
 * NorroviaLocalize.xlsx in a Localize folder. setLocalizeID then picks the language column and
 * fills a Hashtable from key/text rows, and getString looks entries up. getLang must run before
 * setLocalizeID, because the column choice compares against twoLangID and langID, which are empty
 * strings until then. A folder path worked out from the executable's location is cached for later
 * calls.
 */
namespace NorreRa.Localize
{
    using System;
    using System.Globalization;
    using System.Collections;
    using Microsoft.Win32;
    using System.IO;

    //メッセージローカライズ処理基底クラス
    public class AbStrLocalizer
    {
        string langID;                                              //言語コード
        string twoLangID;                                           //2バイト文字の言語コード
        /// <summary>
        /// Maps column-D keys to texts from the chosen language column. Only setLocalizeID fills
        /// it.
        /// </summary>
        Hashtable msgKey;
        /// <summary>
        /// Empty until the first fallback lookup in getLocalizeFolderPath stores the folder above
        /// the executable's folder here.
        /// </summary>
        string localizepath;                                        //ローカライズフォルダパス(MiTP上書きインストール時専用)

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public AbStrLocalizer()
        {
            langID = "";
            twoLangID = "";
            msgKey = new Hashtable();
            msgKey.Clear();

            //ローカライズパス初期化
            localizepath = "";
        }

        /// <summary>
        /// 実行PCの言語コード取得処理
        /// </summary>
        public void getLang()
        {
            CultureInfo cul = CultureInfo.CurrentUICulture;

            //言語情報取得
            langID = cul.Name;
            twoLangID = cul.TwoLetterISOLanguageName;
        }

        /// <summary>
        /// ローカライズフォルダのパスを取得し返却する
        /// </summary>
        /// <returns></returns>
        public String getLocalizeFolderPath()
        {
            string localizationFolderPath = null;
            try
            {
                //レジストリからインストールフォルダを取得する
                //（レジストリキーはRX.NET設定値を採用する）
                if (Initialize.InitData.Instance.AcsHKLM)
                {
                    RegistryKey regSub;
                    String regkey = Initialize.InitData.Instance.RegWeb;
                    regSub = Registry.LocalMachine.OpenSubKey(regkey); //RX.NETレジストリ

                    //レジストリ取得結果からフォルダパスを取得する(インストール完了後初回起動時)
                    if (regSub != null)
                    {
                        // If the key exists but has no InstallDir value, this yields null. The
                        // check below turns that into an exception, the catch writes it to the
                        // console, and null is returned.
                        localizationFolderPath = (String)regSub.GetValue("InstallDir");
                        regSub.Close();
                    }
                    //ローカライズパスがブランクならば取得開始(インストール完了前起動時)
                    else if (localizepath == "")
                    {
                        localizationFolderPath = System.Reflection.Assembly.GetExecutingAssembly().Location;
                        localizationFolderPath = Path.GetDirectoryName(localizationFolderPath);
                        localizationFolderPath = Directory.GetParent(localizationFolderPath).ToString();
                        localizepath = localizationFolderPath;
                    }
                    //取得済みならローカライズパスを取得
                    else
                    {
                        localizationFolderPath = localizepath;
                    }
                }
                else
                {
                    //ローカライズパスがブランクならば取得開始(MiTP初回起動時)
                    if (localizepath == "")
                    {
                        // For example, an assembly in ...\App\Bin gives ...\App, which is returned
                        // as ...\App\Localize.
                        localizationFolderPath = System.Reflection.Assembly.GetExecutingAssembly().Location;
                        localizationFolderPath = Path.GetDirectoryName(localizationFolderPath);
                        localizationFolderPath = Directory.GetParent(localizationFolderPath).ToString();
                        localizepath = localizationFolderPath;
                    }
                    //取得済みならローカライズパスを取得
                    else
                    {
                        localizationFolderPath = localizepath;
                    }
                }

                if (localizationFolderPath == null)
                {
                    String strMessage = string.Format("{0}({1}), {2}"
                                                      , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                                                      , System.Reflection.MethodBase.GetCurrentMethod().Name
                                                      , "Can not get registry of install path.(InstallDir)");
                    throw new Exception(strMessage);
                }

                            // The suffix is added only after the null check, so a failed lookup
                            // returns null rather than a partial path.
                            localizationFolderPath = localizationFolderPath + "\\Localize";
            }
            catch (Exception ex)
            {
                Console.WriteLine("Message:[" + ex.Message + "]");
            }
            return localizationFolderPath;
        }

        /// <summary>
        /// 辞書ファイルのフルパスを取得する
        /// </summary>
        public String getFilePath()
        {
            string filePath = null;
            string strRet = null;
            string strDirectory = getLocalizeFolderPath();
            string strMessage = null;
            string strExcelFile = "NorroviaLocalize.xlsx";

            try
            {
                filePath = strDirectory + "\\" + strExcelFile;
                // The full path is returned only when the file exists. Otherwise the message goes
                // to the console and null is returned.
                if (File.Exists(filePath) == false)
                {
                    strMessage = string.Format("{0}({1}), {2}({3})"
                        , System.Reflection.MethodBase.GetCurrentMethod().DeclaringType.Name
                        , System.Reflection.MethodBase.GetCurrentMethod().Name
                        , "The message file does not exist."
                        , strExcelFile);
                    throw new Exception(strMessage);
                }

                strRet = filePath;
            }
            catch (Exception ex)
            {
                Console.WriteLine("Message:[" + ex.Message + "]");
                strRet = null;
            }
            return strRet;
        }

        /// <summary>
        /// ローカライズ取得処理
        /// </summary>
        /// <param name="filePath">ローカライズファイルのパス</param>
        /// <param name="SheetName">使用するシート名</param>
        /// <returns>true  成功</returns>
        public bool setLocalizeID(string filePath, string SheetName)
        {
            bool bRet = false;
            string ID = "";
            // Scanning starts at column 5 (E). num, the fallback column, starts at 6 (F) and
            // becomes the last column whose row 2 reads "en".
            int i = 5;
            int rowcnt = 5;
            int num = 6;
            string Alpha = null;
            string DataKey = null;
            string addressKey = null;
            string showLang = null;
            string keyPath = null;
            string keyNum = null;
            string key = null;

            Excelsheet xlsData = new Excelsheet();
            // Load runs outside the try blocks, so if it throws, the exception leaves this method
            // without ExcelClose being called.
            xlsData.Load(filePath, SheetName);         //Excelファイルを読み込む

            try
            {
                //参照する言語ファイルのカラム判定根拠はENでのデータ存在性判定による
                for (; i <= 16384; i++)                                     //カラム総数16384は固定
                {
                    Alpha = i.ToAlphabet();
                    DataKey = Alpha + "2";
                    addressKey = Alpha + "3";
                    // Row 2 holds a language code and row 3 the part that follows it in a full
                    // culture name.
                    if (xlsData.MultiLoad(DataKey) == "en")                             //「en文字列」のカラムを判定
                    { num = i; }                                                        //英語のカラム位置を記憶
                    if (xlsData.MultiLoad(DataKey) == twoLangID)										//指定言語判定後アドレス情報取得開始
                    {
                        // A matching column whose row 3 is empty is accepted at once.
                        if (xlsData.MultiLoad(addressKey) == "" || xlsData.MultiLoad(addressKey) == null)       //113-19が空白ならENとみなして打ち切る※22行で英語ローカライズ処理の記述有
                        { break; }
                        showLang = xlsData.MultiLoad(DataKey) + "-" + xlsData.MultiLoad(addressKey);            //各言語記述文字(日本語、中国語)
                        // Otherwise the column must match the full culture name. On zh-TW, a
                        // "zh"/"CN" column gives zh-CN and the scan moves on, while a "zh"/"TW"
                        // column stops it.
                        if (showLang == propLang)                                                               //言語登録との比較し言語記述文字の認識位置を特定
                        { break; }
                    }
                    // An empty row-2 cell ends the scan and falls back to the English column.
                    // DataKey still holds that empty cell's address, and the "ja" test below reads
                    // it.
                    if (xlsData.MultiLoad(DataKey) == null)
                    { i = num;                                                          //カラム総数16384(固定)まで問題ない文字列データが無かった場合は英語のカラム情報を格納
                        Alpha = i.ToAlphabet();                                         //そうでないなら文字情報は入っていないことになる
                        break; }
                }
            }
            catch
            {
                // Any error during the scan also falls back to the English column.
                i = num;
                Alpha = i.ToAlphabet();
            }

            try
            {
                try
                {
                    //項目キー取得処理開始行位置セット
                    key = "D" + rowcnt.ToString();

                    //文字出力Rowセット
                    ID = Alpha + rowcnt.ToString();

                    //言語別処理
                    if (xlsData.MultiLoad(DataKey) == "ja")                             //ファイルに記載されている漢字フォントを日本語認定
                    {
                        //行カウンタを5にセット
                        rowcnt = 5;

                        //キーパスがnullまたブランクになるまで脈絡
                        while (true)
                        {
                            // Japanese text is read through JPLoad instead of MultiLoad. The
                            // branch is chosen by the row-2 cell at DataKey, which is the cell
                            // where the scan stopped.
                            key = "D" + rowcnt.ToString();

                            //JP用の固有配置関数へキーパスを引数に呼出、対象キーパスの項をD5から辿り
                            keyPath = xlsData.JPLoad(key);

                            //上記固有関数から格納した文字列を格納
                            if (keyPath == null || keyPath == "")
                                break;
                            ID = Alpha + rowcnt.ToString();                             //工程入れ子につき再度ID定義行、上位工程以外の代替表示に対応させる処理でもある

                            //JP用の固有配置関数へ文章idを引数に呼出
                            keyNum = xlsData.JPLoad(ID);

                            //上記固有関数から格納した文字列を格納
                            msgKey.Add(keyPath, keyNum);
                            rowcnt = rowcnt + 1;                                        //行カウンタ+1(順次下行を比較する)
                        }
                        bRet = true;
                    }
                    else
                    {
                        //行カウンタを5にセット
                        rowcnt = 5;

                        //項目キー取得処理開始行位置セット
                        while (true)
                        {
                            // Both loops walk down from row 5, pairing column D with the chosen
                            // column, and stop at the first empty or null key, so a gap in column
                            // D ends the table.
                            key = "D" + rowcnt.ToString();
                            keyPath = xlsData.MultiLoad(key);
                            if (keyPath == null || keyPath == "")
                                break;

                            ID = Alpha + rowcnt.ToString();
                            keyNum = xlsData.MultiLoad(ID);     // 文章ＩＤを格納。

                            // Hashtable.Add throws on a key already present, including one left
                            // from an earlier call. The catch below then leaves bRet false, and
                            // the rows added so far are kept.
                            msgKey.Add(keyPath, keyNum);

                            rowcnt++;
                        }
                        bRet = true;
                    }
                }
                catch (Exception ex)
                {
                    Console.WriteLine("Message:[" + ex.Message + "]");
                }
            }
            finally
            {
                // The workbook is closed whether reading succeeded or not.
                xlsData.ExcelClose();
            }

            return bRet;
        }

        /// <summary>
        /// ローカライズデータ取得
        /// </summary>
        /// <param name="keyName">取得対象を特定するキーが存在するファイル名</param>
        /// <returns></returns>
        public string getString(string keyName)
        {
            // A missing key, or a key stored with a null text, returns the placeholder string
            // instead of null.
            string s1 = msgKey[keyName] == null ? "[Undefined character]" : (string)msgKey[keyName];

            //未定義ならば未定義文字列を返す
            return s1;
        }

        /// <summary>
        /// 使用言語ID
        /// </summary>
        public string propLang
        {
            get
            {
                return langID;
            }
        }

        /// <summary>
        /// 使用2バイト文字言語ID
        /// </summary>
        public string propTwoLang
        {
            get { return twoLangID; }
        }
    }
}

/*
 * Reads printer profile data from a Jet database file whose folder comes from the registry or from
 * a products-info file. The Get*Info methods each call _Init, which builds and caches the
 * connection string and a language code. They then fill caller-supplied DataSet tables through
 * adapters that work from that string. GetOutputSettingName and IsInstalled run instead on the
 * shared command created by ConnectDB, so ConnectDB must succeed before them, and DisConnectDB
 * ends that session. Apart from IsMDBExist, each public method logs Start and End, reports
 * failures through EllerenException output or an error dialog, and signals failure by false or
 * null rather than by throwing.
 */
using System;
using System.IO;
using System.Windows.Forms;
using System.Data;
using System.Data.Odbc;
using System.Data.SqlClient;
using System.Data.OleDb;
using System.Text;
using Microsoft.Win32;
using NorreRa.Initialize;
using NorreRa.ComConst;
using NorreRa.EllerenExcept;
using NorreRa.Log;
using NorreRa.Resource;
using NorreRa.Code;
using NorreRa.NtComDll;
using NorreRa.RegFile;

namespace NorreRa.ProfileMDB
{
    /// <summary>
    /// ProfileMDBにアクセスするクラス
    /// 
    /// </summary>
    public class ProfilemdbCtrl
    {
        //***************************************************
        //	データ定義
        //***************************************************
        private string i_ProfilemdbPath;
        /// <summary>
        /// Null until _Init first succeeds in building it. _Init treats null as the signal to read
        /// the path and build the string, so once set it is reused for the object's life, even
        /// across DisConnectDB.
        /// </summary>
        private string i_connectionString;
        /// <summary>
        /// Language filter value spliced into the LangCode conditions: "17" when the decoded locale
        /// is "ja", otherwise "9". Like the connection string, it is fetched once.
        /// </summary>
        private string i_LangCode;
        /// <summary>
        /// Session connection opened by ConnectDB and closed by DisConnectDB; the adapter-based
        /// Get*Info methods do not use it.
        /// </summary>
        private OleDbConnection i_oledbConn;
        /// <summary>
        /// Command bound to i_oledbConn and reused by GetOutputSettingName and IsInstalled, each of
        /// which clears its parameters before setting new ones.
        /// </summary>
        private OleDbCommand i_oledbCommand;
        /// <summary>
        /// Prefix for the context name given to each EllerenException, followed by the method name
        /// in parentheses.
        /// </summary>
        private string i_className = "ProfilemdbCtrl";

        //***************************************************
        //	メソッド定義
        //***************************************************
        /// <summary>
        /// コンストラクタ
        /// 
        /// </summary>
        public ProfilemdbCtrl()
        {
            // All state starts null so that the first _Init or ConnectDB call knows it must build
            // it.
            this.i_ProfilemdbPath = null;
            this.i_connectionString = null;
            this.i_LangCode = null;
            this.i_oledbConn = null;
            this.i_oledbCommand = null;
        }

        /// <summary>
        /// 初期化処理
        /// ・PrinterProfile.mdb のパスをレジストリから取得
        /// ・言語コードをレジストリから取得
        /// </summary>
        /// <returns></returns>
        private bool _Init()
        {
            //返却値の初期化
            bool retBool = false;
            string errorstring = null;
            string decodestring = null;
            // Each method builds its own EllerenException tagged with its name. It serves both as
            // the logger for the Start and End lines and as the exception thrown on a detected
            // error.
            EllerenException error = new EllerenException(this.i_className + "(_Init)");
            try
            {
                error.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // 接続文字列(2回目以降は生成しない)
                if (this.i_connectionString == null) {
                    // PrinterProfile.mdb格納先のパスの取得
                    this.i_ProfilemdbPath = this._GetMDBPath();

                    // A null path means neither source gave a location. Throwing here lands in the
                    // EllerenException catch below, so _Init returns false and the connection
                    // string stays null, letting the next call try again.
                    if (this.i_ProfilemdbPath == null) {
                        errorstring = "Registry value not get.(" + ComConst.AbComConst.REG_KEY_PROFILE + ")";
                        error.SetParameter(EllerenException.OUT_MODE_ERROUT, errorstring);
                        throw error;
                    }

                    //CodeCtrlのCodeStringで接続文字列の付加情報を入手する
                    CodeCtrl.CodeString(false, AbComConst.CODE_FLG1_NW, "SfaS4ufvOqTQZceaI0BfL2LmG36TD2j4RvqhtXdhhamc9L6W45R56b07gqLSfJ5Q/IT12R2pZlIXgw54ZKcj8Q==", out decodestring);

                    // The decoded text follows the path directly, with no separator added here.
                    this.i_connectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source="
                                            + i_ProfilemdbPath + decodestring;

                    decodestring = null;

                }
                //言語コード
                //ロケールIDの取得(レジストリはローカル固定)
                if (this.i_LangCode == null) //2度目以降は取得しない
                {
                    // The locale ID from the application resources is decoded first. For example,
                    // a decoded "ja" gives "17", while "en" or any other value gives "9".
                    CodeCtrl.CodeString(false, AbComConst.CODE_FLG3_PARAM, NorreRa.Properties.Resource.PropResource.propCopyCat.propLocaleID, out decodestring);
                    if (decodestring.CompareTo("ja") == 0) {
                        this.i_LangCode = "17";
                    }
                    else {
                        this.i_LangCode = "9";
                    }
                }

                //返却値のセット
                retBool = true;

            }
            catch (EllerenException eMS)
            {
                // Errors raised on purpose above are written out in the mode set by SetParameter;
                // the method then falls through and returns false.
                eMS.NtOutwithMode();
            }
            catch (Exception e)
            {
                // Any other exception is recorded by its message and shown in a dialog. The method
                // still returns false rather than rethrowing.
                error.SetParameter(e.Message);
                error.NtErrOutWithDialog();
            }
            finally
            {
                // Runs on every path, so each Start log line is paired with an End line.
                error.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");

            }
            return retBool;
        }

        /// <summary>
        /// モデル情報取得
        /// </summary>
        /// <param name="pdbDataSet"></param>
        /// <returns></returns>
        public Boolean GetModelInfo(ref DataSet pdbDataSet)
        {
            bool retBool = false;
            string errorstring = null;
            string strSql = null;
            EllerenException error = new EllerenException(this.i_className + "(GetModelInfo)");
            try
            {
                error.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // Connectionプロパティの作成
                if (!this._Init())
                {
                    // _Init has already reported its own failure; this second error records which
                    // caller could not start.
                    errorstring = "Init error";
                    error.SetParameter(EllerenException.OUT_MODE_ERROUT, errorstring);
                    throw error;
                }

                //SQL文作成
                strSql = "SELECT * FROM Model WHERE IsHandling = 1";

                // The adapter is given the connection string, so Fill opens and closes its own
                // connection, and ConnectDB is not needed here.
                OleDbDataAdapter oledda = new OleDbDataAdapter(strSql, this.i_connectionString);
                // Rows whose IsHandling is 1 go into the DataSet table named by DS_TBLKEY_MODEL,
                // which Fill creates if the DataSet lacks it.
                oledda.Fill(pdbDataSet, AbComConst.DS_TBLKEY_MODEL);

                //返却値のセット
                retBool = true;
            }
            catch (EllerenException eMS)
            {
                eMS.NtOutwithMode();
            }
            catch (Exception e)
            {
                error.SetParameter(e.Message);
                error.NtErrOutWithDialog();
            }
            finally
            {
                error.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");

            }
            return retBool;
        }

        /// <summary>
        /// サポートインク情報取得
        /// 
        /// </summary>
        /// <param name="ModelCode"></param>
        /// <param name="ModelSubCode"></param>
        /// <param name="InternalCode"></param>
        /// <param name="pdbDataSet"></param>
        /// <returns></returns>
        public Boolean GetInkInfo(string ModelCode, string ModelSubCode, string InternalCode, ref DataSet pdbDataSet)
        {
            bool retBool = false;
            string errorstring = null;
            string strSql = null;
            string strGetField = null;
            EllerenException error = new EllerenException(this.i_className + "(GetInkInfo)");
            try
            {
                error.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // Connectionプロパティの作成
                if (!this._Init())
                {
                    errorstring = "Init error";
                    error.SetParameter(EllerenException.OUT_MODE_ERROUT, errorstring);
                    throw error;
                }

                //SQL文作成
                strSql = "SELECT * FROM ModelSupportInk WHERE LangCode = " + i_LangCode
                    + " AND ModelCode = ?"
                    + " AND ModelSubCode = ?"
                    + " AND InternalCode = ?";
                // The result table is named by joining the three codes: for example, "M1", "S2"
                // and "I3" give table "M1S2I3". Each model combination thus gets its own table in
                // the DataSet, and a null code adds nothing to the name.
                strGetField = ModelCode + ModelSubCode + InternalCode;
                OleDbDataAdapter oledda = new OleDbDataAdapter(strSql, this.i_connectionString);
                // OLE DB binds the ? markers by position, not by name, so these three calls must
                // stay in the order ModelCode, ModelSubCode, InternalCode used in the SQL. Null
                // codes are sent as empty strings.
                oledda.SelectCommand.Parameters.AddWithValue("@ModelCode", ModelCode ?? string.Empty);
                oledda.SelectCommand.Parameters.AddWithValue("@ModelSubCode", ModelSubCode ?? string.Empty);
                oledda.SelectCommand.Parameters.AddWithValue("@InternalCode", InternalCode ?? string.Empty);
                oledda.Fill(pdbDataSet, strGetField);

                //返却値のセット
                retBool = true;

            }
            catch (EllerenException eMS)
            {
                eMS.NtOutwithMode();
            }
            catch (Exception e)
            {
                error.SetParameter(e.Message);
                error.NtErrOutWithDialog();
            }
            finally
            {
                error.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");

            }
            return retBool;
        }
        /// <summary>
        /// エリア情報取得
        /// </summary>
        /// <param name="pdbDataSet"></param>
        /// <returns></returns>
        public Boolean GetAreaInfo(ref DataSet pdbDataSet)
        {
            bool retBool = false;
            string errorstring = null;
            string strSql = null;
            EllerenException error = new EllerenException(this.i_className + "(GetAreaInfo)");
            try
            {
                error.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");


                // Connectionプロパティの作成
                if (!this._Init())
                {
                    errorstring = "Init error";
                    error.SetParameter(EllerenException.OUT_MODE_ERROUT, errorstring);
                    throw error;
                }
                //SQL文作成
                strSql = "SELECT * FROM AreaName WHERE LangCode = " + i_LangCode;

                // LangCode holds "17" or "9" as set by _Init, so area names come back only for the
                // language chosen from the locale.
                OleDbDataAdapter oledda = new OleDbDataAdapter(strSql, this.i_connectionString);
                oledda.Fill(pdbDataSet, AbComConst.DS_TBLKEY_AREA);

                //返却値のセット
                retBool = true;

            }
            catch (EllerenException eMS)
            {
                eMS.NtOutwithMode();
            }
            catch (Exception e)
            {
                error.SetParameter(e.Message);
                error.NtErrOutWithDialog();
            }
            finally
            {
                error.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");

            }
            return retBool;
        }

        /// <summary>
        /// 予備インク名情報取得
        /// </summary>
        /// <param name="pdbDataSet"></param>
        /// <returns></returns>
        public bool GetColorsetInfo(ref DataSet pdbDataSet)
        {
            bool retBool = false;
            string errorstring = null;
            string strSql = null;
            EllerenException error = new EllerenException(this.i_className + "(GetColorsetInfo)");
            try
            {
                error.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // Connectionプロパティの作成
                if (!this._Init())
                {
                    errorstring = "Init error";
                    error.SetParameter(EllerenException.OUT_MODE_ERROUT, errorstring);
                    throw error;
                }
                //SQL文作成
                strSql = "SELECT ColorsetCode, Name FROM ColorsetName WHERE LangCode = " + i_LangCode;

                OleDbDataAdapter oledda = new OleDbDataAdapter(strSql, this.i_connectionString);
                oledda.Fill(pdbDataSet, AbComConst.DS_TBLKEY_COLORSET);
                DataColumn[] dc = new DataColumn[1];
                // Column 0 is ColorsetCode only because of the column order in the SELECT;
                // reordering the SELECT would move the key.
                dc[0] = pdbDataSet.Tables[AbComConst.DS_TBLKEY_COLORSET].Columns[0];
                // With ColorsetCode as primary key, callers can find rows by code. If the filled
                // column holds duplicate values, setting the key throws and the method returns
                // false.
                pdbDataSet.Tables[AbComConst.DS_TBLKEY_COLORSET].PrimaryKey= dc;

                //返却値のセット
                retBool = true;
            }
            catch (EllerenException eMS)
            {
                eMS.NtOutwithMode();
            }
            catch (Exception e)
            {
                error.SetParameter(e.Message);
                error.NtErrOutWithDialog();
            }
            finally
            {
                error.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");

            }
            return retBool;
        }
        /// <summary>
        /// DB接続開始 
        /// コマンド初期化
        /// </summary>
        /// <returns></returns>
        public bool ConnectDB()
        {
            //返却値の初期化
            bool retBool = false;
            string errorstring = null;
            EllerenException error = new EllerenException(this.i_className + "(ConnectDB)");
            try
            {
                error.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // An open connection is left as it is, so repeated calls return true without
                // reopening. A new connection is built only when none exists or the last one is
                // closed.
                if (this.i_oledbConn == null || this.i_oledbConn.State == ConnectionState.Closed) {
                    // Connectionプロパティの作成
                    if (!this._Init()) {
                        errorstring = "Init error";
                        error.SetParameter(EllerenException.OUT_MODE_ERROUT, errorstring);
                        throw error;
                    }

                    //Connectionオブジェクトの作成
                    this.i_oledbConn = new OleDbConnection(i_connectionString);

                    // OleDbCommandを作成（初期化時のみ)
                    this.i_oledbCommand = this.i_oledbConn.CreateCommand();

                    //コネクションを開く
                    this.i_oledbConn.Open();
                }

                //返却値のセット
                retBool = true;
            }
            catch (EllerenException eMS)
            {
                eMS.NtOutwithMode();
            }
            catch (Exception e)
            {
                error.SetParameter(e.Message);
                error.NtErrOutWithDialog();
            }
            finally
            {
                error.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");

            }
            return retBool;
        }

        /// <summary>
        /// DB切断
        /// </summary>
        /// <returns></returns>
        public bool DisConnectDB()
        {
            //返却値の初期化
            bool retBool = false;
            EllerenException error = new EllerenException(this.i_className + "(DisConnectDB)");
            try
            {
                error.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // OleDbCommand停止
                if (this.i_oledbCommand != null) {
                     // Only the reference is dropped. GetOutputSettingName and IsInstalled cannot
                     // run again until ConnectDB has been called.
                     this.i_oledbCommand= null;
                }

                // OleDbConnection停止
                if (this.i_oledbConn != null) {
                    // With no connection present this step is skipped and the method still returns
                    // true.
                    this.i_oledbConn.Close();
                    this.i_oledbConn = null; 
                }

                //返却値のセット
                retBool = true;

            }
            catch (EllerenException eMS)
            {
                eMS.NtOutwithMode();
            }
            catch (Exception e)
            {
                error.SetParameter(e.Message);
                error.NtErrOutWithDialog();
            }
            finally
            {
                error.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");

            }
            return retBool;
        }

        /// <summary>
        /// 機種及び出力設定コードから簡易出力設定名称を取得する
        /// </summary>
        /// <param name="machineCD"></param>
        /// <param name="machineSubCD"></param>
        /// <param name="outputsettingcd"></param>
        /// <returns></returns>
        public string GetOutputSettingName(string machineCD, string machineSubCD, string outputsettingcd)
        {

            //返却値の初期化
            string retStr	= null;
            string strSql = null;
            string registstr = null;
            string resolutionstr = null;
            string directionstr = null;

            EllerenException error = new EllerenException(this.i_className + "(GetOutputSettingName)");
            try
            {
                error.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                OleDbDataReader reader;

                //スキャン解像度を取得する
                Int32 strvalue1 = Convert.ToInt32 (outputsettingcd.Substring(0, 4));
                // outputsettingcd is read as fixed fields: characters 0-3 are the scan resolution,
                // 4-7 the feed resolution and 8-9 the direction. Parsing to Int32 drops leading
                // zeros, so "0720" becomes "720". A null code, one shorter than 10 characters or
                // one with non-digits in the first eight throws, ending in the error dialog and a
                // null result.
                resolutionstr = strvalue1.ToString();

                //フィード解像度を取得する
                Int32 strvalue2 = Convert.ToInt32 (outputsettingcd.Substring(4, 4));
                // The feed resolution is held in registstr, which is later overwritten with the
                // display name.
                registstr = strvalue2.ToString();

                //出力方向を取得する
                directionstr = outputsettingcd.Substring(8, 2);

                // The model codes are bound as parameters, while the two resolutions are formatted
                // into the text; both are already parsed integers.
                strSql = "SELECT Name FROM AliasOutputSettingName"
                               + " WHERE ModelCode = ?"
                               + " AND ModelSubCode = ?"
                               + " AND ScanResolution = {0}"
                               + " AND FeedResolution = {1}";

                strSql = string.Format(strSql, resolutionstr, registstr);

                // Requires the shared command from ConnectDB; without it this line throws and the
                // method returns null.
                this.i_oledbCommand.CommandText = strSql;
                // Clearing removes parameters left by an earlier call on the shared command, since
                // OLE DB matches them by position.
                this.i_oledbCommand.Parameters.Clear();
                this.i_oledbCommand.Parameters.AddWithValue("@ModelCode", machineCD ?? string.Empty);
                this.i_oledbCommand.Parameters.AddWithValue("@ModelSubCode", machineSubCD ?? string.Empty);
                reader = this.i_oledbCommand.ExecuteReader();
                //行は1行のはず。読み込めなかったら、解像度の組み合わせを入れる。
                if (reader.Read())
                    registstr = reader[AbComConst.DS_CLM_NAME_NAME].ToString();
                else
                    registstr = resolutionstr + " x " + registstr;
                // The reader is closed so the shared command's connection can run the next query.
                reader.Close();

                // Direction "02" appends VD; any other value appends ND. For example, "0720036002"
                // with no matching row gives "720 x 360VD", while a matching row named "Fine"
                // gives "FineVD".
                if (directionstr.CompareTo("02") == 0) {
                    registstr += "VD";
                }
                else {
                    registstr += "ND";
                }
                retStr = registstr;
            }
            catch (EllerenException eMS)
            {
                eMS.NtOutwithMode();
            }
            catch (Exception e)
            {
                error.SetParameter(e.Message);
                error.NtErrOutWithDialog();
            }
            finally
            {
                error.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");

            }
            return retStr;
        }

        /// <summary>
        /// プロファイルがデータベースにインストール済みかどうかを調べる
        /// Note: MDBを使う場合は、DBにデータが存在していたらいい。
        /// </summary>
        /// <param name="profilename"></param>
        /// <returns></returns>
        public bool IsInstalled(string profilename)
        {
            //返却値の初期化
            bool retBool		= false;
            string strSql = null;
            EllerenException error = new EllerenException(this.i_className + "(IsInstalled)");
            try
            {
                error.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // A profile counts as installed when DeviceProfile has a row with this FileName
                // whose Uninstall value is 0.
                strSql = "SELECT FileName FROM DeviceProfile WHERE FileName = ?"
                    + " AND "  + "Uninstall = " + "0";

                // Uses the shared command, so ConnectDB must have succeeded first.
                i_oledbCommand.CommandText = strSql;
                i_oledbCommand.Parameters.Clear();
                i_oledbCommand.Parameters.AddWithValue("@FileName", profilename ?? string.Empty);

                OleDbDataReader reader = i_oledbCommand.ExecuteReader();

                //該当行があればインストール済み
                if (reader.Read()) {
                    retBool = true;
                }
                reader.Close();
                // Returning from inside try still runs the finally block, so the End log line is
                // written.
                return retBool;
            }
            catch (EllerenException eMS)
            {
                eMS.NtOutwithMode();
            }
            catch (Exception e)
            {
                error.SetParameter(e.Message);
                error.NtErrOutWithDialog();
            }
            finally
            {
                error.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");

            }
            // Reached only after an exception, so a failure reads the same as not installed.
            return retBool;
        }

        /// <summary>
        /// Profilemdbの取得
        /// </summary>
        /// <returns>strFullname</returns>
        private string _GetMDBPath()
        {
            //Product.regのパス格納用
            StringBuilder path = new StringBuilder(AbComConst.REG_MAX_KEY_SIZE);
            string strFullname = null;
            // AcsHKLM chooses the source: the local-machine registry through the native helper, or
            // a UTF-8 text file named after the same key under ProductsInfoDirPath.
            if (InitData.Instance.AcsHKLM == true)
            {
                // The value is used only when the call reports NT_SUCCESS and the text is not
                // empty; otherwise strFullname stays null.
                if (NtComDllCtrl.GetSzEntry(AbComConst.REG_LOCAL_MACHINE, InitData.Instance.RegRLP, AbComConst.REG_KEY_PROFILE, path) == AbComConst.NT_SUCCESS && path.ToString() != null && path.ToString() != "")
                {
                    // For example, a folder value C:\Data yields C:\Data\ followed by
                    // PROFILE_MDB_NAME.
                    strFullname = path + "\\" + AbComConst.PROFILE_MDB_NAME;
                }
            }
            else
            {
                string str = null;
                RegFileAccess rfile = new RegFileAccess();
                // UTF8Encoding(false) is the variant without a byte-order mark.
                Encoding encode = new System.Text.UTF8Encoding(false);
                // Only the first line of the file is taken as the folder; if Read1Line reports
                // failure the result stays null.
                if(rfile.Read1Line(InitData.Instance.ProductsInfoDirPath+ "\\" + AbComConst.REG_KEY_PROFILE,encode, out str)){
                    strFullname = str + "\\" + AbComConst.PROFILE_MDB_NAME;
                }
            }
            // A null return means no location was found; this method does not check that the file
            // exists.
            return strFullname;
        
        }
        /// <summary>
        /// Checks the database file on disk without going through _Init, so the cached path and
        /// connection string are left untouched. A missing location and a missing file both give
        /// false, and nothing is logged.
        /// </summary>
        public bool IsMDBExist()
        {
            bool retExist = false;
            string msg = null;

            //profmdb取得(変数に格納しない)
            msg = this._GetMDBPath();

            //profmdbのフルパス確認
            if (msg != null && File.Exists(msg))
            {
                //PrinterProfile.mdbが存在していたら何もしない
                retExist = true;
            }
            return retExist;
        }
    }
}

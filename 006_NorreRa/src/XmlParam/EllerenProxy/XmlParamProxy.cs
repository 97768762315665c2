/*
 * Holds proxy-server settings as strings in the inherited element table and turns them into a
 * WebProxy. The constructor fills the table with defaults. Init then sets the settings file path,
 * either from an install directory read from the registry or from the given string, and XmlParamIO
 * loads or saves the table through that path. The typed properties convert between the stored
 * strings and bool or int values. GetProxyInfo reads the properties back to build the proxy and
 * returns null when any step fails.
 */
using System;
using System.Net;
using System.Text;
using System.Collections;

using NorreRa.XmlParam;
using NorreRa.EllerenExcept;
using NorreRa.ComConst;
using NorreRa.NtComDll;
using NorreRa.Network.WinNetworkCtrl;

namespace NorreRa.XmlParam.EllerenProxy
{
    /// <summary>
    /// MiWSプロキシサーバ情報ファイルパラメータクラス
    /// </summary>
    public class XmlParamProxy : AbXmlParam
    {
        /// <summary>
        /// プロキシサーバ情報ファイル：ルート要素名
        /// </summary>
        static private string XML_START_ELEMENT_PROXY	= "proxy";
        /// <summary>
        /// 属性名：使用の有無
        /// </summary>
        static private string XML_ELEMENT_PROXY_USE = "use";
        /// <summary>
        /// 属性名：アドレス
        /// </summary>
        static private string XML_ELEMENT_PROXY_ADDRESS = "address";
        /// <summary>
        /// 属性名：ポート
        /// </summary>
        static private string XML_ELEMENT_PROXY_PORT = "port";
        /// <summary>
        /// 属性名：アカウント認証の有無
        /// </summary>
        static private string XML_ELEMENT_PROXY_ACCOUNT = "account";
        /// <summary>
        /// 属性名：アカウント
        /// </summary>
        static private string XML_ELEMENT_PROXY_USER = "user";
        /// <summary>
        /// 属性名：パスワード
        /// </summary>
        static private string XML_ELEMENT_PROXY_PASSWORD = "password";
        //--------------------------
        // 内部変数
        //--------------------------
        /// <summary>
        /// クラス名
        /// </summary>
        private string i_className = "XmlParamProxy";

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public XmlParamProxy()
        {
            // 現在のバージョン
            this.i_CurrentVersion = "1";
            // スタートエレメント設定
            this.i_startElement = XmlParamProxy.XML_START_ELEMENT_PROXY;
            // 要素リスト
            this.i_xmlElementData = new Hashtable();
            // The table is new, so Clear leaves it empty; _SetDefault relies on that because
            // Hashtable.Add throws on a key that is already present.
            this.i_xmlElementData.Clear();
            // Seeds every key, so the getters find a value even before any file is loaded: use and
            // account are "false", port is "8080", and address, user and password are empty.
            _SetDefault();
        }

        /// <summary>
        /// クラスパラメータ設定用初期化メソッド
        /// </summary>
        /// <param name="regkey"></param>
        /// <param name="reguse"></param>
        /// <returns></returns>
        public bool Init(string regkey, bool reguse)
        {
            // Must run before the table is loaded or saved, since it sets the file path those
            // operations use; on a registry failure it returns false and leaves the path
            // unchanged.
            return _Init(regkey, reguse);
        }

        /// <summary>
        /// プロキシサーバ情報取得
        /// </summary>
        public WebProxy GetProxyInfo()
        {
            // Does not throw: errors are logged inside, and null comes back when the proxy is
            // switched off, the address gives no IP, or any other step fails.
            return _GetProxyInfo();
        }

        /// <summary>
        /// プロキシサーバ使用属性
        /// </summary>
		public bool propUse
		{
			get
			{
                string wValue = null;
                wValue = (string)this.i_xmlElementData[XmlParamProxy.XML_ELEMENT_PROXY_USE];
                // Only the exact XML_TRUE_VALUE string counts as true; any other stored text, such
                // as a different spelling read from a file, yields false.
                return wValue.Equals(AbXmlParam.XML_TRUE_VALUE);
            }

			set
			{
                string wValue = null;
                // Only the two fixed marker strings are ever stored by this setter, so the getter
                // returns the bool that was set.
                if (true == value)
                {
                    wValue = AbXmlParam.XML_TRUE_VALUE;
                }
                else
                {
                    wValue = AbXmlParam.XML_FALSE_VALUE;
                }
                this.i_xmlElementData[XmlParamProxy.XML_ELEMENT_PROXY_USE] = wValue;
			}
		}
    	/// <summary>
        /// プロキシサーバアドレス属性
        /// </summary>
		public string propAddress
		{
			get { return (string)this.i_xmlElementData[XmlParamProxy.XML_ELEMENT_PROXY_ADDRESS];}
			set { this.i_xmlElementData[XmlParamProxy.XML_ELEMENT_PROXY_ADDRESS] = value;}
		}
    	/// <summary>
        /// プロキシサーバポート属性
        /// </summary>
		public int propPortNumber
		{
			// Parses the stored text, e.g. the default "8080" gives 8080; text that is not an
			// integer makes Convert.ToInt32 throw FormatException.
			get { return Convert.ToInt32(this.i_xmlElementData[XmlParamProxy.XML_ELEMENT_PROXY_PORT]);}
			// Stored as decimal text so the table holds only strings, which is what XmlParamIO
			// casts each value to when saving.
			set { this.i_xmlElementData[XmlParamProxy.XML_ELEMENT_PROXY_PORT] = value.ToString();}
		}
    	/// <summary>
        /// プロキシサーバアカウント認証使用属性
        /// </summary>
		public bool propAccount
		{
			get
			{
                string wValue = null;
                wValue = (string)this.i_xmlElementData[XmlParamProxy.XML_ELEMENT_PROXY_ACCOUNT];
                // Same rule as propUse: true only for the exact XML_TRUE_VALUE string.
                return wValue.Equals(AbXmlParam.XML_TRUE_VALUE);
            }

			set
			{
                string wValue = null;
                // Mirrors the propUse setter, writing one of the two marker strings.
                if (true == value)
                {
                    wValue = AbXmlParam.XML_TRUE_VALUE;
                }
                else
                {
                    wValue = AbXmlParam.XML_FALSE_VALUE;
                }
                this.i_xmlElementData[XmlParamProxy.XML_ELEMENT_PROXY_ACCOUNT] = wValue;
			}
		}
    	/// <summary>
        /// アカウントユーザ名属性
        /// </summary>
		public string propUser
		{
			get { return (string)this.i_xmlElementData[XmlParamProxy.XML_ELEMENT_PROXY_USER];}
			set { this.i_xmlElementData[XmlParamProxy.XML_ELEMENT_PROXY_USER] = value;}
		}
    	
        /// <summary>
        /// アカウントパスワード属性
        /// </summary>
		public string propPassword
		{
			get { return (string)this.i_xmlElementData[XmlParamProxy.XML_ELEMENT_PROXY_PASSWORD];}
			set { this.i_xmlElementData[XmlParamProxy.XML_ELEMENT_PROXY_PASSWORD] = value;}
		}

        /// <summary>
        /// 各ノードに規定の値が入る
        /// </summary>
        private void _SetDefault()
        {
            // The file version entry comes from i_CurrentVersion, so the constructor must set that
            // field before calling this method.
            string version = this.i_CurrentVersion;
            string wProxyUse = "false";
            string wProxyAddress = "";
            string wProxyPort = "8080";
            string wProxyAccount = "false";
            string wProxyUser = "";
            string wProxyPassword = "";
            // Add is used rather than the indexer, so a second call on the same table would throw
            // ArgumentException for a duplicate key.
            this.i_xmlElementData.Add(AbXmlParam.XML_ELEMENT_FILEVERSION,version);
            this.i_xmlElementData.Add(XmlParamProxy.XML_ELEMENT_PROXY_USE,wProxyUse);
            this.i_xmlElementData.Add(XmlParamProxy.XML_ELEMENT_PROXY_ADDRESS,wProxyAddress);
            this.i_xmlElementData.Add(XmlParamProxy.XML_ELEMENT_PROXY_PORT,wProxyPort);
            this.i_xmlElementData.Add(XmlParamProxy.XML_ELEMENT_PROXY_ACCOUNT,wProxyAccount);
            this.i_xmlElementData.Add(XmlParamProxy.XML_ELEMENT_PROXY_USER,wProxyUser);
            this.i_xmlElementData.Add(XmlParamProxy.XML_ELEMENT_PROXY_PASSWORD,wProxyPassword);
        }

        /// <summary>
        /// パラメータクラスの初期化メソッド実処理
        /// </summary>
        /// <param name="regkey"></param>
        /// <param name="usereg"></param>
        /// <returns></returns>
        private bool _Init(string regkey, bool usereg)
        {
            bool retState = false;
            // The exception object also serves as the logger for the start and end entries. It is
            // thrown on a registry failure so that the catch below reports it in its set output
            // mode.
            EllerenException ellerenException = new EllerenException(this.i_className + "(_Init)");

            try
            {
                ellerenException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "start --->");

                // With usereg, regkey is a registry key path; otherwise regkey is itself taken as
                // the base directory.
                if (true == usereg)
                {
                    // Buffer sized to REG_MAX_KEY_SIZE for the native call to fill with the
                    // install directory.
                    StringBuilder stbFile = new StringBuilder(AbComConst.REG_MAX_KEY_SIZE);
                    // Reads the REG_KEY_INSTALLDIR value under regkey in the local-machine hive;
                    // any result other than NT_SUCCESS stops the method.
                    if (AbComConst.NT_SUCCESS != NtComDllCtrl.GetSzEntry(
                                                        AbComConst.REG_LOCAL_MACHINE, 
                                                        regkey, 
                                                        AbComConst.REG_KEY_INSTALLDIR, 
                                                        stbFile))
                    {
                        string wErrMessage = "Registry value not get."
                                                + "(" + AbComConst.REG_KEY_INSTALLDIR + " " + regkey + ")" ;
                        ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT, wErrMessage);
                        throw ellerenException;
                    }
                    // Concatenation uses the builder's text; e.g. an install directory D:\Tool
                    // gives D:\Tool\Env\ followed by the PARAM_PROXY_FILE name.
                    this.i_filePath = stbFile + "\\Env\\" + AbComConst.PARAM_PROXY_FILE;
                }
                else
                {
                    // Same layout built straight from regkey, with no check that the directory
                    // exists.
                    this.i_filePath = regkey + "\\Env\\" + AbComConst.PARAM_PROXY_FILE;
                }
                // Reached only when nothing threw, so every failure path returns false.
                retState = true;
            }
            catch (EllerenException me)
            {
                // Errors raised with a mode are output in that mode, while unexpected exceptions
                // below go to a dialog; neither path rethrows.
                me.NtOutwithMode();
            }
            catch (Exception ex)
            {
                ellerenException.SetParameter(ex.Message);
                ellerenException.NtErrOutWithDialog();
            }
            finally
            {
                // Runs on success and failure alike, so each start log entry gets a matching end
                // entry.
                ellerenException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }
            return retState;
        }

        /// <summary>
        /// プロキシサーバ情報取得メソッド実処理
        /// </summary>
        /// <returns></returns>
        private WebProxy _GetProxyInfo()
        {
            WebProxy wWebProxy = null;
            WinNetworkCtrl wWinNetworkCtrl = null;
            string wAddress = null;
            int wPortNumber = 0;

            EllerenException ellerenException = new EllerenException(this.i_className + "(_GetProxyInfo)");

            try
            {
                ellerenException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "start --->");

                // プロキシサーバを使わない
                if (false == this.propUse)
                {
                    // 処理中断
                    ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Do not use proxy server.");
                    // Thrown rather than returned so the shared catch logs the message; wWebProxy
                    // is still null at this point, so the caller receives null.
                    throw ellerenException;
                }

                wWinNetworkCtrl = new WinNetworkCtrl();

                // アドレスからIP取得
                wAddress = wWinNetworkCtrl.GetIpAdress(this.propAddress);
                // A null from GetIpAdress means the configured address could not be turned into an
                // IP, so no proxy is built.
                if (null == wAddress)
                {
                    // 処理中断
                    ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT, "Proxy server address is illegal.");
                    throw ellerenException;
                }

                // ポート番号取得
                wPortNumber = this.propPortNumber;

                // The proxy uses the resolved IP text, not the configured host name, together with
                // the port from propPortNumber.
                wWebProxy = new WebProxy(wAddress, wPortNumber);

                // アカウント有効
                if (true == this.propAccount)
                {
                    // Credentials are attached only when account authentication is on; the user
                    // and password are used as stored, possibly as empty strings.
                    wWebProxy.Credentials = new NetworkCredential(this.propUser, this.propPassword);
                }
            }
            catch (EllerenException me)
            {
                me.NtOutwithMode();
            }
            catch (Exception ex)
            {
                ellerenException.SetParameter(ex.Message);
                ellerenException.NtErrOutWithDialog();
            }
            finally
            {
                ellerenException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }
            // Null unless every step in the try block succeeded.
            return wWebProxy;
        }
    }
}

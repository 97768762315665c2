/*
 * Holds a license authorization request as twelve string entries in the inherited element table,
 * under the same root element name as XmlParamAgencyAuth. It repeats that class's Serial, PCID,
 * Locale and ProductNo tags and adds an EncSerial entry plus user, mail, company, division,
 * address, printer and account entries. The constructor sets version "1" and the root name, then
 * setDefNode registers every key with a null value. Each prop property is a view onto one entry:
 * values set through them are what XmlParamIO writes, and values it loads are what they return.
 * Nothing here checks or converts a value.
 */
using System.Collections;

using NorreRa.XmlParam;
using NorreRa.EllerenExcept;

namespace NorreRa.XmlParam.License
{
    /// <summary>
    /// ライセンス権限取得リクエストデータクラス
    /// </summary>
    public class XmlParamAgencyAuthUser : AbXmlParam
    {

        //--------------------------
        // 定数
        //--------------------------
        /// <summary>
        /// シリアルキー
        /// </summary>
        static public string XML_TAG_SERIAL = "Serial";
        /// <summary>
        /// 暗号化シリアルキー
        /// </summary>
        static public string XML_TAG_ENCSERIAL = "EncSerial";
        /// <summary>
        /// PCID
        /// </summary>
        static public string XML_TAG_PCID = "PCID";
        /// <summary>
        /// ロケール
        /// </summary>
        static public string XML_TAG_LOCALSEID = "Locale";
        /// <summary>
        /// 製品番号
        /// </summary>
        static public string XML_TAG_PRODUCTNO    = "ProductNo";
        /// <summary>
        /// ユーザーID
        /// </summary>
        static public string XML_TAG_USERID       = "Userid";
        /// <summary>
        /// メールアドレス
        /// </summary>
        static public string XML_TAG_MAILADDRESS  = "Mailaddress";
        /// <summary>
        /// 会社名
        /// </summary>
        static public string XML_TAG_COMPANY      = "Company";
        /// <summary>
        /// 事業所名
        /// </summary>
        static public string XML_TAG_DIVISION     = "Division";
        /// <summary>
        /// 住所
        /// </summary>
        static public string XML_TAG_ADDRESS      = "Address";
        /// <summary>
        /// プリンタ/プロッタ名
        /// </summary>
        static public string XML_TAG_PRNPLOTTER   = "Prnplotter";
        /// <summary>
        /// アカウント登録(1:実施、2:なし)
        /// </summary>
        static public string XML_TAG_ACCOUNTFLG   = "Account";
        /// <summary>
        /// ルート要素名
        /// </summary>
        public string XML_ROOTNAME = "GaltenexLicenseAttestationFile";

        //--------------------------
        // 内部変数
        //--------------------------
        private string i_serialKey = null;
        /// <summary>
        /// Never assigned in this class; like i_serialKey, these exist only as the null initial
        /// values passed to setDefNode.
        /// </summary>
        private string i_encserialkey = null;
        private string i_pcID = null;
        private string i_localeID = null;
        private string i_productNo= null;
        private string i_userid= null;
        private string i_mailaddress= null;
        private string i_company= null;
        private string i_division= null;
        private string i_address= null;
        private string i_prnplotter= null;
        private string i_accountflg= null;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public XmlParamAgencyAuthUser()
        {
            // 現在のバージョン
            i_CurrentVersion = "1";
            // ルート要素名
            i_startElement = XML_ROOTNAME;
            // 要素リスト
            i_xmlElementData = new Hashtable();

            // Must run after the table is created; without the keys, a load would skip every
            // element in the file.
            setDefNode();
        }

        /// <summary>
        /// 各ノードラベルをListに登録
        /// </summary>
        public void setDefNode()
        {
            // Serial and EncSerial are separate entries, so setting one never changes the other.
            i_xmlElementData.Add(XML_TAG_SERIAL, this.i_serialKey);
            i_xmlElementData.Add(XML_TAG_ENCSERIAL, this.i_encserialkey);
            i_xmlElementData.Add(XML_TAG_PCID, this.i_pcID);
            i_xmlElementData.Add(XML_TAG_LOCALSEID, this.i_localeID);
            i_xmlElementData.Add(XML_TAG_PRODUCTNO, this.i_productNo);
            i_xmlElementData.Add(XML_TAG_USERID, this.i_userid);
            i_xmlElementData.Add(XML_TAG_MAILADDRESS, this.i_mailaddress);
            i_xmlElementData.Add(XML_TAG_COMPANY, this.i_company);
            i_xmlElementData.Add(XML_TAG_DIVISION, this.i_division);
            i_xmlElementData.Add(XML_TAG_ADDRESS, this.i_address);
            i_xmlElementData.Add(XML_TAG_PRNPLOTTER, this.i_prnplotter);
            // Every key is added with Add, so this method can run only once per instance; a repeat
            // call throws on the first duplicate key.
            i_xmlElementData.Add(XML_TAG_ACCOUNTFLG, this.i_accountflg);
            
        }

        /// <summary>
        /// シリアルキー属性
        /// </summary>
        public string propSerialKey
        {
            // Null until set or loaded; after loading an empty element it holds an empty string
            // instead.
            get{ return (string)i_xmlElementData[XML_TAG_SERIAL];}
            set{i_xmlElementData[XML_TAG_SERIAL]= value;}
        }
        /// <summary>
        /// 暗号化シリアルキー属性
        /// </summary>
        public string propEncSerialkey
        {
            get{ return (string)i_xmlElementData[XML_TAG_ENCSERIAL];}
            set{i_xmlElementData[XML_TAG_ENCSERIAL]= value;}
        }

        /// <summary>
        /// PCID 属性
        /// </summary>
        public string propPcID
        {
            // Stored and returned as given; the format of the PCID text is not checked here.
            get{ return (string)i_xmlElementData[XML_TAG_PCID];}
            set{i_xmlElementData[XML_TAG_PCID]= value;}
        }

        /// <summary>
        /// ロケール 属性
        /// </summary>
        public string propLocaleID
        {
            get{ return (string)i_xmlElementData[XML_TAG_LOCALSEID];}
            set{i_xmlElementData[XML_TAG_LOCALSEID]= value;}
        }

        /// <summary>
        /// 製品番号　属性
        /// </summary>
        public string propProductNo
        {
            get{ return (string)i_xmlElementData[XML_TAG_PRODUCTNO];}
            set{i_xmlElementData[XML_TAG_PRODUCTNO]= value;}
        }
        /// <summary>
        /// ユーザーID　属性
        /// </summary>
        public string propUserid
        {
            // The Userid tag here is a full name, unlike the short ud key that
            // XmlParamAgencyLicenseKey uses for its user id.
            get{ return (string)i_xmlElementData[XML_TAG_USERID];}
            set{i_xmlElementData[XML_TAG_USERID]= value;}
        }
        /// <summary>
        /// メールアドレス　属性
        /// </summary>
        public string propMailAddress
        {
            get{ return (string)i_xmlElementData[XML_TAG_MAILADDRESS];}
            set{i_xmlElementData[XML_TAG_MAILADDRESS]= value;}
        }
        /// <summary>
        /// 会社名　属性
        /// </summary>
        public string propCompany
        {
            get{ return (string)i_xmlElementData[XML_TAG_COMPANY];}
            set{i_xmlElementData[XML_TAG_COMPANY]= value;}
        }
        /// <summary>
        /// 事業所名　属性
        /// </summary>
        public string propDivision
        {
            get{ return (string)i_xmlElementData[XML_TAG_DIVISION];}
            set{i_xmlElementData[XML_TAG_DIVISION]= value;}
        }
        /// <summary>
        /// 住所　属性
        /// </summary>
        public string propAddress
        {
            get{ return (string)i_xmlElementData[XML_TAG_ADDRESS];}
            set{i_xmlElementData[XML_TAG_ADDRESS]= value;}
        }
        /// <summary>
        /// プリンタ／プロッタ名　属性
        /// </summary>
        public string propPrnPlotter
        {
            get{ return (string)i_xmlElementData[XML_TAG_PRNPLOTTER];}
            set{i_xmlElementData[XML_TAG_PRNPLOTTER]= value;}
        }
        /// <summary>
        /// アカウント登録フラグ　属性
        /// </summary>
        public string propAccountFlag
        {
            // Kept as raw text; the values 1 and 2 named on the constant are not enforced, so any
            // string is stored and written as given.
            get{ return (string)i_xmlElementData[XML_TAG_ACCOUNTFLG];}
            set{i_xmlElementData[XML_TAG_ACCOUNTFLG]= value;}
        }
    }
}

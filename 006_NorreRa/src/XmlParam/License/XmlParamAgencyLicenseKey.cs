/*
 * Holds a license cancellation key file as seven string entries under the root element named by
 * XML_ROOTNAME. Serial, attestation date and cancellation key are seeded from private fields that
 * are never assigned. The user id, media count, broken count and expiry date keys are registered
 * with a literal null, so every key starts as null either way. The properties read and write the
 * table entries without conversion, for XmlParamIO to load or save.
 */
using System.Collections;

using NorreRa.XmlParam;
using NorreRa.EllerenExcept;

namespace NorreRa.XmlParam.License
{
    /// <summary>
    /// ライセンスキャンセルキーファイルデータクラス
    /// </summary>
    public class XmlParamAgencyLicenseKey : AbXmlParam
    {

        //--------------------------
        // 定数
        //--------------------------
        /// <summary>
        /// シリアルキー
        /// </summary>
        static public string XML_TAG_SERIAL = "Serial";
        /// <summary>
        /// 認証日時
        /// </summary>
        static public string XML_TAG_AUTHDATE	    = "AttestationDate";
        /// <summary>
        /// キャンセルキー
        /// </summary>
        static public string XML_TAG_CANCELLATIONKEY = "CancellationKey";
        /// <summary>
        /// ユーザID
        /// </summary>
        public const string XML_TAG_USERID     = "ud";
        /// <summary>
        /// 破損枚数
        /// </summary>
        public const string XML_TAG_BROKENCNT  = "bc";
        /// <summary>
        /// 総使用枚数
        /// </summary>
        public const string XML_TAG_MEDIACNT   = "Media";
        /// <summary>
        /// 有効期限
        /// </summary>
        public const string XML_TAG_EXPDATE    = "ExpiryDate";
        /// <summary>
        /// ルート要素名
        /// </summary>
        public string XML_ROOTNAME = "GaltenexLicenseCancellationKeyFile";

        //--------------------------
        // 内部変数
        //--------------------------
        private string i_serialKey = null;
        /// <summary>
        /// Only three backing fields exist, and since they are never assigned they contribute null
        /// just like the literals below.
        /// </summary>
        private string i_authDate = null;
        private string i_cancelKey = null;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public XmlParamAgencyLicenseKey()
        {
            // 現在のバージョン
            i_CurrentVersion = "1";
            // ルート要素名
            i_startElement = XML_ROOTNAME;
            // 要素リスト
            i_xmlElementData = new Hashtable();

            // Registers every key so the loader, which only fills existing keys, matches these
            // elements.
            setDefNode();
        }

        /// <summary>
        /// 各ノードラベルをListに登録
        /// </summary>
        public void setDefNode()
        {
            i_xmlElementData.Add(XML_TAG_SERIAL, this.i_serialKey);
            i_xmlElementData.Add(XML_TAG_AUTHDATE, this.i_authDate);
            i_xmlElementData.Add(XML_TAG_CANCELLATIONKEY, this.i_cancelKey);
            // Element names are used exactly as written, including ud and bc, so a file must carry
            // those exact tags for the loader to match them.
            i_xmlElementData.Add(XML_TAG_USERID, null);
            i_xmlElementData.Add(XML_TAG_MEDIACNT, null);
            i_xmlElementData.Add(XML_TAG_BROKENCNT, null);
            i_xmlElementData.Add(XML_TAG_EXPDATE, null);
        }

        /// <summary>
        /// シリアルキー属性
        /// </summary>
        public string SerialKey
        {
            get{ return (string)i_xmlElementData[XML_TAG_SERIAL];}
            set{i_xmlElementData[XML_TAG_SERIAL]= value;}
        }

        /// <summary>
        /// 認証日時　属性
        /// </summary>
        public string AuthDate
        {
            get{ return (string)i_xmlElementData[XML_TAG_AUTHDATE];}
            set{i_xmlElementData[XML_TAG_AUTHDATE]= value;}
        }

        /// <summary>
        /// キャンセルキー　属性
        /// </summary>
        public string CancelKey
        {
            get{ return (string)i_xmlElementData[XML_TAG_CANCELLATIONKEY];}
            set{i_xmlElementData[XML_TAG_CANCELLATIONKEY]= value;}
        }
        /// <summary>
        /// ユーザID 属性
        /// </summary>
        public string UserId
        {
            get { return (string)i_xmlElementData[XML_TAG_USERID]; }
            set { i_xmlElementData[XML_TAG_USERID] = value; }
        }

        /// <summary>
        /// 総使用枚数 属性
        /// </summary>
        public string MediaCnt
        {
            get { return (string)i_xmlElementData[XML_TAG_MEDIACNT]; }
            set { i_xmlElementData[XML_TAG_MEDIACNT] = value; }
        }

        /// <summary>
        /// 破損枚数 属性
        /// </summary>
        public string BrokenCnt
        {
            // Kept as text like the media count, with no numeric parsing.
            get { return (string)i_xmlElementData[XML_TAG_BROKENCNT]; }
            set { i_xmlElementData[XML_TAG_BROKENCNT] = value; }
        }

        /// <summary>
        /// 有効期限 属性
        /// </summary>
        public string ExpiryDate
        {
            // Stored as text; this class never compares it with the current date.
            get { return (string)i_xmlElementData[XML_TAG_EXPDATE]; }
            set { i_xmlElementData[XML_TAG_EXPDATE] = value; }
        }
    }
}

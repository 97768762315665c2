/*
 * Holds license cancellation data as eight string entries in the inherited element table, under
 * the root element named by XML_ROOTNAME. It shares the Serial, PCID and Locale tags with the
 * authorization classes and adds attestation date, cancellation key, product, version and media
 * count entries. The constructor sets version "1" and the root name, then registers all keys with
 * null values through setDefNode. The properties read and write those entries as plain strings,
 * with no parsing of the date or the count.
 */
using System;
using System.Collections;

using NorreRa.XmlParam;
using NorreRa.EllerenExcept;

namespace NorreRa.XmlParam.License
{
    /// <summary>
    /// ライセンス解除情報ファイルデータクラス
    /// </summary>
    public class XmlParamAgencyCancel : AbXmlParam
    {

        //--------------------------
        // 定数
        //--------------------------
        /// <summary>
        /// シリアルキー
        /// </summary>
        static public string XML_TAG_SERIAL = "Serial";
        /// <summary>
        /// PCID
        /// </summary>
        static public string XML_TAG_PCID = "PCID";
        /// <summary>
        /// ロケール
        /// </summary>
        static public string XML_TAG_LOCALSEID = "Locale";
        /// <summary>
        /// 認証日時
        /// </summary>
        static public string XML_TAG_AUTHDATE = "AttestationDate";
        /// <summary>
        /// キャンセルキー
        /// </summary>
        static public string XML_TAG_CANCELLATIONKEY = "CancellationKey";
        /// <summary>
        /// 製品コード
        /// </summary>
        static public string XML_TAG_PRODUCT = "Products";
        /// <summary>
        /// RIPバージョン
        /// </summary>
        static public string XML_TAG_RIPVERSION = "Version";
        /// <summary>
        /// 総使用枚数
        /// </summary>
        static public string XML_TAG_MEDIACNT = "Media";
        /// <summary>
        /// ルート要素名
        /// </summary>
        public string XML_ROOTNAME = "GaltenexLicenseCancellationFile";

        //--------------------------
        // 内部変数
        //--------------------------
        private string i_serialKey = null;
        /// <summary>
        /// Never assigned in this class, so every entry registered from these fields starts as
        /// null.
        /// </summary>
        private string i_pcID = null;
        private string i_localeID = null;
        private string i_authDate = null;
        private string i_cancelKey = null;
        private string i_productCode= null;
        private string i_ripVersion= null;
        private string i_mediaCnt= null;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public XmlParamAgencyCancel()
        {
            // 現在のバージョン
            i_CurrentVersion = "1";
            // ルート要素名
            i_startElement = XML_ROOTNAME;
            // 要素リスト
            i_xmlElementData = new Hashtable();

            // The keys must exist before loading, because the loader updates only keys already
            // present in the table.
            setDefNode();
        }

        /// <summary>
        /// 各ノードラベルをListに登録
        /// </summary>
        public void setDefNode()
        {
            // Hashtable.Add throws on a duplicate key, so this may run only once per instance.
            i_xmlElementData.Add(XML_TAG_SERIAL, this.i_serialKey);
            i_xmlElementData.Add(XML_TAG_PCID, this.i_pcID);
            i_xmlElementData.Add(XML_TAG_LOCALSEID, this.i_localeID);
            i_xmlElementData.Add(XML_TAG_AUTHDATE, this.i_authDate);
            i_xmlElementData.Add(XML_TAG_CANCELLATIONKEY, this.i_cancelKey);
            i_xmlElementData.Add(XML_TAG_PRODUCT, this.i_productCode);
            i_xmlElementData.Add(XML_TAG_RIPVERSION, this.i_ripVersion);
            i_xmlElementData.Add(XML_TAG_MEDIACNT, this.i_mediaCnt);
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
        /// PCID 属性
        /// </summary>
        public string PcID
        {
            get{ return (string)i_xmlElementData[XML_TAG_PCID];}
            set{i_xmlElementData[XML_TAG_PCID]= value;}
        }

        /// <summary>
        /// ロケール 属性
        /// </summary>
        public string LocaleID
        {
            get{ return (string)i_xmlElementData[XML_TAG_LOCALSEID];}
            set{i_xmlElementData[XML_TAG_LOCALSEID]= value;}
        }

        /// <summary>
        /// 認証日時　属性
        /// </summary>
        public string AuthDate
        {
            // Stored as text; no date format is imposed here and nothing parses the value.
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
        /// 製品コード　属性
        /// </summary>
        public string ProductCode
        {
            // Maps to the Products tag in the file, although the property is named ProductCode.
            get{ return (string)i_xmlElementData[XML_TAG_PRODUCT];}
            set{i_xmlElementData[XML_TAG_PRODUCT]= value;}
        }

        /// <summary>
        /// RIPバージョン　属性
        /// </summary>
        public string RipVersion
        {
            get{ return (string)i_xmlElementData[XML_TAG_RIPVERSION];}
            set{i_xmlElementData[XML_TAG_RIPVERSION]= value;}
        }

        /// <summary>
        /// 総使用枚数　属性
        /// </summary>
        public string MediaCnt
        {
            // A count held as a string, which callers must convert themselves; the getter returns
            // null if the value was never set or loaded.
            get{ return (string)i_xmlElementData[XML_TAG_MEDIACNT];}
            set{i_xmlElementData[XML_TAG_MEDIACNT]= value;}
        }
    }
}

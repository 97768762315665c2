/*
 * Holds license authorization data as four string entries in the inherited element table, under
 * the root element named by XML_ROOTNAME. The constructor sets version "1" and the root name, then
 * registers each key with a null value. The properties read and write those entries directly, and
 * XmlParamIO loads or saves them as XML elements.
 */
using System.Collections;

using NorreRa.XmlParam;
using NorreRa.EllerenExcept;

namespace NorreRa.XmlParam.License
{
    /// <summary>
    /// ライセンス権限取得情報データクラス
    /// </summary>
    public class XmlParamAgencyAuth : AbXmlParam
    {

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
        /// 製品番号
        /// </summary>
        static public string XML_TAG_PRODUCTNO    = "ProductNo";

        /// <summary>
        /// ルート要素名
        /// </summary>
        public string XML_ROOTNAME = "GaltenexLicenseAttestationFile";

        //--------------------------
        // 内部変数
        //--------------------------
        private string i_serialKey = null;
        /// <summary>
        /// These fields are never assigned in this class, so they only supply null as the initial
        /// values registered by setDefNode; the properties do not touch them.
        /// </summary>
        private string i_pcID = null;
        private string i_localeID = null;
        private string i_productNo= null;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public XmlParamAgencyAuth()
        {
            // 現在のバージョン
            i_CurrentVersion = "1";
            // ルート要素名
            i_startElement = XML_ROOTNAME;
            // 要素リスト
            i_xmlElementData = new Hashtable();

            // Registers the keys so that a load, which fills only keys already in the table, picks
            // these elements up.
            setDefNode();
        }

        /// <summary>
        /// 各ノードラベルをListに登録
        /// </summary>
        public void setDefNode()
        {
            // Uses Hashtable.Add, so a second call on the same instance throws ArgumentException
            // for a duplicate key.
            i_xmlElementData.Add(XML_TAG_SERIAL, this.i_serialKey);
            i_xmlElementData.Add(XML_TAG_PCID, this.i_pcID);
            i_xmlElementData.Add(XML_TAG_LOCALSEID, this.i_localeID);
            i_xmlElementData.Add(XML_TAG_PRODUCTNO, this.i_productNo);
        }

        /// <summary>
        /// シリアルキー属性
        /// </summary>
        public string SerialKey
        {
            // Returns null until the entry is set or loaded; the string cast accepts null.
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
        /// 製品番号　属性
        /// </summary>
        public string ProductNo
        {
            get{ return (string)i_xmlElementData[XML_TAG_PRODUCTNO];}
            set{i_xmlElementData[XML_TAG_PRODUCTNO]= value;}
        }
    }
}

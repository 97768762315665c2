/*
 * Holds update-notification settings as string entries under the root element named by
 * XML_ROOTNAME. Unlike the other parameter classes here, setDefNode registers no keys, so the
 * table starts empty. An entry exists only after its property setter has run, and a getter for an
 * entry never set returns null, because the Hashtable indexer yields null for a missing key. The
 * loader in XmlParamIO fills only keys already present, so a fresh instance reads no elements from
 * a file unless the setters have run first.
 */
using System.Collections;

using NorreRa.XmlParam;
using NorreRa.EllerenExcept;

namespace NorreRa.XmlParam.Notify
{
    /// <summary>
    /// 更新通知設定データクラス
    /// </summary>
    public class XmlParamNotify : AbXmlParam
    {

        //--------------------------
        // 定数
        //--------------------------
        /// <summary>
        /// プログラム更新通知
        /// </summary>
        static public string XML_TAG_NOTIFY = "IsNotify";
        /// <summary>
        /// 実行間隔
        /// </summary>
        static public string XML_TAG_INTERVAL = "IntervalTime";
        /// <summary>
        /// プログラムチェック
        /// </summary>
        static public string XML_TAG_PROGRAM = "IsProgram";
        /// <summary>
        /// プロファイルチェック
        /// </summary>
        static public string XML_TAG_PROFILE = "IsProfile";
        /// <summary>
        /// プロファイル種別
        /// </summary>
        static public string XML_TAG_PRF_TYPE = "TypeProfile";
        /// <summary>
        /// 起動時チェック
        /// </summary>
        static public string XML_TAG_STARTUP = "IsWinStartup";
        /// <summary>
        /// プログラム通知日
        /// </summary>
        static public string XML_TAG_DATE = "FinalDate";
        /// <summary>
        /// プロファイル通知日
        /// </summary>
        static public string XML_TAG_PRF_DATE = "FinalProfileDate";
        /// <summary>
        /// ルート要素名
        /// </summary>
        public string XML_ROOTNAME = "NotifySetting";

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public XmlParamNotify()
        {
            // 現在のバージョン
            i_CurrentVersion = "1";
            // ルート要素名
            i_startElement = XML_ROOTNAME;
            // 要素リスト
            i_xmlElementData = new Hashtable();

            // The method adds nothing, so the table is still empty after construction.
            setDefNode();
        }

        /// <summary>
        /// 各ノードラベルをListに登録
        /// </summary>
        public void setDefNode()
        {
        }

        /// <summary>
        /// プログラム更新通知 属性
        /// </summary>
        public string Notify
        {
            // Setting a value, even null, creates the key through the indexer; after that, a save
            // writes the element and a load can fill it.
            get{ return (string)i_xmlElementData[XML_TAG_NOTIFY];}
            set{i_xmlElementData[XML_TAG_NOTIFY]= value;}
        }

        /// <summary>
        /// 実行間隔チェック
        /// </summary>
        public string Interval
        {
            // Kept as text; no unit or range is applied to the interval here.
            get{ return (string)i_xmlElementData[XML_TAG_INTERVAL];}
            set{i_xmlElementData[XML_TAG_INTERVAL]= value;}
        }
        
        /// <summary>
        /// プログラムチェック
        /// </summary>
        public string Program
        {
            get{ return (string)i_xmlElementData[XML_TAG_PROGRAM];}
            set{i_xmlElementData[XML_TAG_PROGRAM]= value;}
        }
        
        /// <summary>
        /// プロファイルチェック
        /// </summary>
        public string Profile
        {
            get{ return (string)i_xmlElementData[XML_TAG_PROFILE];}
            set{i_xmlElementData[XML_TAG_PROFILE]= value;}
        }
        
        /// <summary>
        /// プロファイル種別
        /// </summary>
        public string ProfileTyep
        {
            get{ return (string)i_xmlElementData[XML_TAG_PRF_TYPE];}
            set{i_xmlElementData[XML_TAG_PRF_TYPE]= value;}
        }

        /// <summary>
        /// 起動時チェック
        /// </summary>
        public string Startup
        {
            get{ return (string)i_xmlElementData[XML_TAG_STARTUP];}
            set{i_xmlElementData[XML_TAG_STARTUP]= value;}
        }

        /// <summary>
        /// 通知日
        /// </summary>
        public string DateProgram
        {
            // Program and profile notification dates are separate entries, under FinalDate and
            // FinalProfileDate respectively.
            get{ return (string)i_xmlElementData[XML_TAG_DATE];}
            set{i_xmlElementData[XML_TAG_DATE]= value;}
        }

        /// <summary>
        /// 通知日
        /// </summary>
        public string DateProfile
        {
            get{ return (string)i_xmlElementData[XML_TAG_PRF_DATE];}
            set{i_xmlElementData[XML_TAG_PRF_DATE]= value;}
        }
    }
}

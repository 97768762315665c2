/*
 * Base for XML-backed parameter sets. Each set holds its root element name, its file path and a
 * Hashtable of all element values. CheckVersion rewrites a stored file version of "1" to the
 * class's current version.
 */
namespace NorreRa.XmlParam
{
    using System;
    using System.Xml.Schema;
    using System.Collections;

    public abstract class AbXmlParam
    {
        //要素名定義
        protected static string XML_ELEMENT_FILEVERSION = "fileversion";

        //値定義
        protected static string XML_TRUE_VALUE = "true";
        protected static string XML_FALSE_VALUE = "false";

        #region メンバ宣言

        protected string i_startElement;                            //以下の要素名を定義
        protected string i_filePath;                                // クラス毎のファイルパス名
        /// <summary>
        /// This table is not created in this class. A derived class must assign it before
        /// propElementDataCount or CheckVersion is used.
        /// </summary>
        protected Hashtable i_xmlElementData;                       // すべての設定値

        /// <summary>
        /// 現在のバージョン
        /// </summary>
        protected string i_CurrentVersion;

        #endregion

        public AbXmlParam()
        {
            // With this default of "1", _CheckVersion writes back the same value unless a derived
            // class changes it.
            i_CurrentVersion = "1";
        }
        #region プロパティ
        /// <summary>
        ///  ルートノード
        /// </summary>
        public string propStartElement
        {
            get
            {
                return i_startElement;
            }
            set
            {
                this.i_startElement = value;
            }
        }

        /// <summary>
        ///  フルパス名
        /// </summary>
        public string propFilePath
        {
            get
            {
                return i_filePath;
            }

            set
            {
                this.i_filePath = value;
            }
        }

        public Hashtable propElementData
        {
            get
            {
                return i_xmlElementData;
            }
        }

        public int propElementDataCount
        {
            get
            {
                return i_xmlElementData.Count;
            }
        }

        public string propCurrentVersion
        {
            get
            {
                return i_CurrentVersion;
            }
        }

        #endregion
        #region メソッド

        // バージョンチェック
        public void CheckVersion()
        {
            _CheckVersion();
        }

        // バージョンチェック
        // バージョン1→以降 1が入っていたら現在のバージョンにする
        protected void _CheckVersion()
        {
            // Without a fileversion entry, val is null and Equals throws NullReferenceException.
            // Only the exact string "1" is rewritten; any other version stays as loaded.
            string val = (string)i_xmlElementData[AbXmlParam.XML_ELEMENT_FILEVERSION];
            if (val.Equals("1"))
            {
                i_xmlElementData[AbXmlParam.XML_ELEMENT_FILEVERSION] = this.i_CurrentVersion;
            }
        }

        #endregion
    }
}

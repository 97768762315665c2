/*
 * Keeps the undo record for a firmware write as string values in a Hashtable, one entry per XML
 * element, under the start element "undoinfo". The constructor creates the table and calls
 * _SetDefault, which adds the file version and every old/new key, all with null values except the
 * version. Each property then reads or overwrites one table entry by its element name, so a getter
 * returns null until something sets it. Init hands the path to _Init, which stores it in
 * i_filePath and reports success, logging start and end through EllerenException.
 */
using System;
using NorreRa.EllerenExcept;
using System.Collections;

namespace NorreRa.XmlParam.Firmware
{
    /// <summary>
    /// i_xmlElementData, i_filePath, i_CurrentVersion, i_startElement and XML_ELEMENT_FILEVERSION
    /// are used here but not declared here, so they come from AbXmlParam.
    /// </summary>
    public class XmlParamUndoInfo : AbXmlParam
    {

        /// <summary>
        /// Prefix for the log and error context, e.g. _Init builds "XmlParamUndoInfo(_Init)" from
        /// it.
        /// </summary>
        private string i_className = "XmlParamUndoInfo";

        /////////////////////////////////////////////
        //  XML Element Name
        private static string XML_START_ELEMENT_UNDOINFO =  "undoinfo";
        /// <summary>
        /// Each element name is also the Hashtable key for its value; names must stay distinct,
        /// because _SetDefault uses Add, which throws ArgumentException on a duplicate key.
        /// </summary>
        private static string XML_ELEMENT_OLD_VER =         "oldver";
        private static string XML_ELEMENT_OLD_STEPINFO =    "oldstepinfo";
        private static string XML_ELEMENT_OLD_ROM =         "oldrom";
        private static string XML_ELEMENT_OLD_PRM =         "oldprm";
        private static string XML_ELEMENT_OLD_PARM =        "oldparm";
        private static string XML_ELEMENT_OLD_SRT =         "oldsendrtime";
        private static string XML_ELEMENT_OLD_SUPT =        "olduptime";
        private static string XML_ELEMENT_OLD_SPT =         "oldsendptime";

        /// <summary>
        /// Keys for the new-side values, seeded to null by _SetDefault like the old-side keys.
        /// </summary>
        private static string XML_ELEMENT_NEW_VER =         "newver";
        private static string XML_ELEMENT_NEW_UPVER =       "newupver";
        private static string XML_ELEMENT_NEW_PRM =         "newprm";
        private static string XML_ELEMENT_NEW_GPT =         "newgetptime";



        ///////////////////////////////////////////////////////////////////
        /// <summary>
        /// データ NEW版
        /// </summary>
        public XmlParamUndoInfo()
        {
            // Must be set before _SetDefault, which copies this value into the table under the
            // file version key.
            i_CurrentVersion = "1";
            // The start element names the root of the undo record.
            i_startElement = XML_START_ELEMENT_UNDOINFO;
            i_xmlElementData = new Hashtable();
            i_xmlElementData.Clear();
            // Runs once on the new table; calling _SetDefault again on the same table would throw
            // ArgumentException, since Add rejects keys already present.
            _SetDefault();
        }


        ///////////////////////////////////////////////////////////////////
        /// <summary>
        /// 取り消し情報を読み込む（NEW）
        /// </summary>
        /// <param name="UndoInfoFileFullPath"></param>
        /// <returns></returns>
        public bool Init(string UndoInfoFileFullPath)
        {
            // Returns _Init's flag: true once the path is stored, false if an exception was caught
            // there.
            return _Init(UndoInfoFileFullPath);
        }

        ///////////////////////////////////////////////////////////////////
        /// <summary>
        /// 旧情報 書き込みバージョン LOGNAME
        /// </summary>
        public string Oldver
        {
            set
            {
                // Indexer assignment overwrites the entry seeded by _SetDefault, and would add the
                // key if it were absent, unlike Add.
                i_xmlElementData[XML_ELEMENT_OLD_VER] = value;
            }

            get
            {
                // Returns null until a value is set, since _SetDefault seeds this key with null.
                return (string)i_xmlElementData[XML_ELEMENT_OLD_VER];
            }
        }

        ///////////////////////////////////////////////////////////////////
        /// <summary>
        /// 旧情報 ROM書き込みステップ情報 LOGMODE
        /// </summary>
        public string OldStepInfo
        {
            set
            {
                // Each setter below follows the same pattern: one key, value stored as given,
                // including null.
                i_xmlElementData[XML_ELEMENT_OLD_STEPINFO] = value;
            }

            get
            {
                return (string)i_xmlElementData[XML_ELEMENT_OLD_STEPINFO];
            }
        }

        ///////////////////////////////////////////////////////////////////
        /// <summary>
        /// ROM書き込みファイル名
        /// </summary>
        public string OldROMname
        {
            set
            {
                // Stores whatever string is given; no check of the file name is made here.
                i_xmlElementData[XML_ELEMENT_OLD_ROM] = value;
            }

            get
            {
                return (string)i_xmlElementData[XML_ELEMENT_OLD_ROM];
            }
        }

        ///////////////////////////////////////////////////////////////////
        /// <summary>
        /// PRM書き込みファイル名
        /// </summary>
        public string OldPRMname
        {
            set
            {
                i_xmlElementData[XML_ELEMENT_OLD_PRM] = value;
            }

            get
            {
                return (string)i_xmlElementData[XML_ELEMENT_OLD_PRM];
            }
        }

        ///////////////////////////////////////////////////////////////////
        /// <summary>
        /// PARM書き込みファイル名
        /// </summary>
        public string OldPARMname
        {
            set
            {
                i_xmlElementData[XML_ELEMENT_OLD_PARM] = value;
            }

            get
            {
                return (string)i_xmlElementData[XML_ELEMENT_OLD_PARM];
            }
        }

        ///////////////////////////////////////////////////////////////////
        /// <summary>
        /// ROM書き込みファイル送信時間 SR 
        /// </summary>
        public string OldSendROMTime
        {
            set
            {
                // Time values are kept as strings; no parsing or format check happens in this
                // class.
                i_xmlElementData[XML_ELEMENT_OLD_SRT] = value;
            }

            get
            {
                return (string)i_xmlElementData[XML_ELEMENT_OLD_SRT];
            }
        }

        ///////////////////////////////////////////////////////////////////
        /// <summary>
        /// ROM書き込み時間
        /// </summary>
        public string OldUpdateROMTime
        {
            set
            {
                i_xmlElementData[XML_ELEMENT_OLD_SUPT] = value;
            }

            get
            {
                return (string)i_xmlElementData[XML_ELEMENT_OLD_SUPT];
            }
        }

        ///////////////////////////////////////////////////////////////////
        /// <summary>
        /// PARM書き込みファイル送信時間 SP 
        /// </summary>
        public string OldSendPARMTime
        {
            set
            {
                i_xmlElementData[XML_ELEMENT_OLD_SPT] = value;
            }

            get
            {
                return (string)i_xmlElementData[XML_ELEMENT_OLD_SPT];
            }
        }

        ///////////////////////////////////////////////////////////////////
        /// <summary>
        /// 新ROM情報 flash.bin.version
        /// </summary>
        public string Newver
        {
            set
            {
                // New-side values live in the same table as old-side ones, told apart only by key.
                i_xmlElementData[XML_ELEMENT_NEW_VER] = value;
            }

            get
            {
                return (string)i_xmlElementData[XML_ELEMENT_NEW_VER];
            }
        }


        ///////////////////////////////////////////////////////////////////
        /// <summary>
        /// 新PARM情報 param.version
        /// </summary>
        public string NewUpver
        {
            set
            {
                // Separate key from Newver, so the two versions are stored and read independently.
                i_xmlElementData[XML_ELEMENT_NEW_UPVER] = value;
            }

            get
            {
                return (string)i_xmlElementData[XML_ELEMENT_NEW_UPVER];
            }
        }


        ///////////////////////////////////////////////////////////////////
        /// <summary>
        /// PRM書き込みファイル名
        /// </summary>
        public string NewPRMname
        {
            set
            {
                i_xmlElementData[XML_ELEMENT_NEW_PRM] = value;
            }

            get
            {
                return (string)i_xmlElementData[XML_ELEMENT_NEW_PRM];
            }
        }

        ///////////////////////////////////////////////////////////////////
        /// <summary>
        /// PARM画面表示時間 
        /// </summary>
        public string NewGetPARMTime
        {
            set
            {
                // Last of the per-element properties; its key is the last one _SetDefault adds.
                i_xmlElementData[XML_ELEMENT_NEW_GPT] = value;
            }

            get
            {
                return (string)i_xmlElementData[XML_ELEMENT_NEW_GPT];
            }
        }

        private bool _Init(string UndoInfoFileFullPath)
        {
            // Stays false unless the try block finishes, so any caught exception makes Init return
            // false.
            bool retflg = false;

            // Created before the try so the same object logs start and end and carries the message
            // of a general exception.
            EllerenException zenravikEx = new EllerenException(i_className + "(_Init)");
            try
            {
                zenravikEx.NtLogOut(EllerenException.NTLOG_ID.METHOD_START, "start --->");

                // Only the path is recorded; the file is not opened or read here.
                i_filePath = UndoInfoFileFullPath;

                // Reached only after the path is stored without an exception.
                retflg = true;
            }
            catch (EllerenException mwe)
            {
                // An EllerenException raised inside the try is reported by its own output mode
                // rather than through zenravikEx.
                mwe.NtOutwithMode();
            }
            catch (Exception e)
            {
                // The general exception's message is attached to zenravikEx before it is shown, so
                // the report names "XmlParamUndoInfo(_Init)" with that text.
                zenravikEx.SetParameter(e.Message);
                zenravikEx.NtErrOutWithDialog();
            }
            finally
            {
                // Logged in finally so the end marker appears whether the try succeeded or an
                // exception was caught.
                zenravikEx.NtLogOut(EllerenException.NTLOG_ID.METHOD_START, "End <---");
            }

            return retflg;
        }

        ///////////////////////////////////////////////////////////////////
        /// <summary>
        /// HashTableに取り消し情報の定義と、初期値の設定を行う
        /// </summary>
        private void _SetDefault()
        {

            //--------------------------------------------------------------------
            //  XMLファイルのバージョン情報を保持する
            String _FILEVERSION = i_CurrentVersion;

            // Every old and new element starts as null, so reading any property before it is set
            // yields null.
            String _OLD_VER = null;
            String _OLD_STEPINFO = null;
            String _OLD_ROM = null;
            String _OLD_PRM = null;
            String _OLD_PARM = null;
            String _OLD_SRT = null;
            String _OLD_SUPT = null;
            String _OLD_SPT = null;

            String _NEW_VER = null;
            String _NEW_UPVER = null;
            String _NEW_PRM = null;
            String _NEW_GPT = null;

            // The file version entry comes first and holds "1", the value set in the constructor.
            i_xmlElementData.Add(AbXmlParam.XML_ELEMENT_FILEVERSION, _FILEVERSION);

            // Add throws if the key already exists, so this sequence works only on a table without
            // these keys.
            i_xmlElementData.Add(XmlParamUndoInfo.XML_ELEMENT_OLD_VER, _OLD_VER);
            i_xmlElementData.Add(XmlParamUndoInfo.XML_ELEMENT_OLD_STEPINFO, _OLD_STEPINFO);
            i_xmlElementData.Add(XmlParamUndoInfo.XML_ELEMENT_OLD_ROM, _OLD_ROM);
            i_xmlElementData.Add(XmlParamUndoInfo.XML_ELEMENT_OLD_PRM, _OLD_PRM);
            i_xmlElementData.Add(XmlParamUndoInfo.XML_ELEMENT_OLD_PARM, _OLD_PARM);
            i_xmlElementData.Add(XmlParamUndoInfo.XML_ELEMENT_OLD_SRT, _OLD_SRT);
            i_xmlElementData.Add(XmlParamUndoInfo.XML_ELEMENT_OLD_SUPT, _OLD_SUPT);
            i_xmlElementData.Add(XmlParamUndoInfo.XML_ELEMENT_OLD_SPT, _OLD_SPT);
            i_xmlElementData.Add(XmlParamUndoInfo.XML_ELEMENT_NEW_VER, _NEW_VER);
            i_xmlElementData.Add(XmlParamUndoInfo.XML_ELEMENT_NEW_UPVER, _NEW_UPVER);
            i_xmlElementData.Add(XmlParamUndoInfo.XML_ELEMENT_NEW_PRM, _NEW_PRM);
            // After this the table holds thirteen keys: the file version plus twelve undo
            // elements.
            i_xmlElementData.Add(XmlParamUndoInfo.XML_ELEMENT_NEW_GPT, _NEW_GPT);

        }



    }
}

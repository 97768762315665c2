/*
 * Reads and writes a parameter object's element table as a flat XML file at the object's
 * propFilePath. Loading looks for the object's start element and then copies the text of every
 * later element whose name is already a key in the table, counting the matches. Saving writes one
 * child element per table entry under that start element. With isCode set, each non-empty value
 * goes through CodeCtrl.CodeString on the way in (first argument false) and on the way out (true),
 * so a file saved with isCode must also be loaded with it. Both methods log start and end, report
 * their own errors and return a RET_XMLPM_ status code instead of throwing.
 */
using System;
using System.IO;
using System.Text;
using System.Xml;
using System.Collections;

using NorreRa.XmlParam;
using NorreRa.ComConst;
using NorreRa.EllerenExcept;
using NorreRa.Code;

namespace NorreRa.XmlParam
{
    /// <summary>
    /// Keeps only a registry key string, which the load and save methods below do not use; the file
    /// path always comes from the parameter object passed in.
    /// </summary>
    public class XmlParamIO
    {
        /// <summary>
        /// レジストリキー
        /// </summary>
        protected string i_regkey = null;
        /// <summary>
        /// クラス名
        /// </summary>
        private String i_className = "XmlParamIO";

        /// <summary>
        /// コンストラクタ：設定ファイルを保管しているレジストリーキーを指定する
        /// </summary>
        /// <param name="regkey"></param>
        public XmlParamIO(string regkey)
        {
            this.i_regkey = regkey;
        }
        /// <summary>
        /// 設定ファイルの読込みを行う
        /// </summary>
        /// <param name="pr_xmlData">パラメータデータクラス</param>
        /// <returns>結果値</returns>
		public int LoadXmlParam(ref AbXmlParam pr_xmlData, ref int pr_readElementCount, bool isCode)
		{
            // Updates the table returned by propElementData in place and sets pr_readElementCount
            // to the number of matched elements.
            return this._LoadXmlParam(ref pr_xmlData, ref pr_readElementCount, isCode);
        }

        /// <summary>
        /// 設定ファイルの書き込みを行う
        /// </summary>
        /// <param name="pr_xmlData">パラメータデータクラス</param>
        /// <returns>結果値</returns>
		public int SaveXmlParam(AbXmlParam pr_xmlData, bool isCode)
		{
            // Creates or overwrites the file at propFilePath; returns RET_XMLPM_SUCCESS only when
            // the whole document was written.
            return this._SaveXmlParam(pr_xmlData, isCode);
        }

        /// <summary>
        /// 設定ファイル保管レジストリーキー情報を返す
        /// </summary>
        /// <returns></returns>
        public string getRegkey()
        {
            return this.i_regkey;
        }
 
        /// <summary>
        /// 設定ファイル保管レジストリーキー情報を設定する
        /// </summary>
        /// <param name="regkey"></param>
        public void setRegKey(string regkey)
        {
            this.i_regkey = regkey;
        }

       
        /// <summary>
		/// 設定ファイルの読込み
        /// <para>※要素は全て文字列と想定している。</para>
        /// <para>　数値に変換するコードはここでは追加していない。</para>
		/// </summary>
		///<param name="pr_xmlData">パラメータデータクラス</param>
        /// <returns>結果値</returns>
        private int _LoadXmlParam(ref AbXmlParam pr_xmlData, ref int pr_readElementCount, bool isCode)
        {
            // Starts as the error code and changes only on success or in the missing-file branch.
            int retState = AbComConst.RET_XMLPM_ERROR;
            bool isStart = false;
            string wErrMessage = null;
            Hashtable table = null;
            XmlTextReader reader = null;
            String str = null;
            String strOut = null;
            EllerenException ellerenException = new EllerenException(this.i_className + "(_LoadXmlParam)");

            try
            {
                ellerenException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
                // ファイルが存在するかチェック

                if (!File.Exists(pr_xmlData.propFilePath))
                {
                    // Set before the throw so the catch keeps it, letting the caller tell a
                    // missing file apart from other failures; pr_readElementCount is left
                    // untouched on this path.
                    retState = AbComConst.RET_XMLPM_NOTFILE;
                    wErrMessage = "file not exist.(" + pr_xmlData.propFilePath + ")";
                    ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT, wErrMessage);
                    throw ellerenException;
                }

            pr_readElementCount = 0;
            reader = new XmlTextReader(pr_xmlData.propFilePath);
            // With no resolver, the reader does not fetch external DTDs or entities referenced by
            // the file.
            reader.XmlResolver = null;
            table = pr_xmlData.propElementData ;

            while(reader.Read())
            {
                if (reader.NodeType == XmlNodeType.Element)
                {
                    // The start element itself is skipped. Elements before it are ignored, while
                    // every element after it, at any depth, is checked against the keys.
                    if (reader.LocalName.Equals(pr_xmlData.propStartElement))
                    {
                        isStart = true;
                        continue;
                    }

                    if (isStart)
                    {
                        if (isCode)
                        {
                            // Elements whose names are not already keys are skipped, so a load
                            // never adds keys; the parameter class fixes the key set.
                            if (table.ContainsKey(reader.LocalName.ToString()))
                            {
                                // ReadString returns the element's text and moves the reader past
                                // it; an empty element gives an empty string.
                                str = reader.ReadString();
                                // Null or empty text bypasses CodeString and is stored as is,
                                // matching the save path, which writes empty values uncoded.
                                if (str != null && !string.Empty.Equals(str))
                                {
                                    if (!CodeCtrl.CodeString(
                                            false,
                                            AbComConst.CODE_FLG3_PARAM,
                                            str,
                                            out strOut
                                        ))
                                    {
                                        ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT
                                                            , "Can not load xml parameter(code).");
                                        // A value CodeString cannot convert stops the whole load,
                                        // but entries updated before it keep their new values.
                                        throw ellerenException;
                                    }
                                }
                                else
                                {
                                    strOut = str;
                                }

                                table[reader.LocalName.ToString()] = strOut;
                                // Counts matches, not distinct keys: a file with Serial and PCID
                                // once each gives 2, and a tag repeated in the file is counted
                                // twice, with the later text winning.
                                pr_readElementCount = pr_readElementCount + 1;
                            }
                        }
                        else
                        {
                            if (table.ContainsKey(reader.LocalName.ToString()))
                            {
                                table[reader.LocalName.ToString()] = reader.ReadString();
                                pr_readElementCount = pr_readElementCount + 1;
                            }
                        }
                    }
                }
            }
            // Reached only after the whole document was read without an exception.
            retState = AbComConst.RET_XMLPM_SUCCESS;
            }
            catch (EllerenException me)
            {
                me.NtOutwithMode();
            }
            catch (Exception e)
            {
                // 上記以外のエラーはIOミドルの共通エラー
                ellerenException.SetParameter(e.Message);
                // XML syntax errors and I/O errors land here and are reported through a dialog;
                // the method still returns the error code.
                ellerenException.NtErrOutWithDialog();
            }
            finally
            {
                // ファイルを閉じる
                if (reader != null)
                    reader.Close();
                // The reader is closed in the finally block above, so the file is released even
                // when reading stopped early.
                ellerenException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }
            return retState;
        }

        /// <summary>
        /// 設定ファイルの書き込み
        /// </summary>
        /// <param name="pr_xmlData">パラメータデータクラス</param>
        /// <returns></returns>
        private int _SaveXmlParam(AbXmlParam pr_xmlData, bool isCode)
        {            
            int retState = AbComConst.RET_XMLPM_ERROR;
            Hashtable table = null;
            XmlTextWriter writer = null;
            string str = null;
            string strOut = null;
            EllerenException ellerenException = new EllerenException(this.i_className + "(_SaveXmlParam)");

            try
            {
                ellerenException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");

                // Creates or truncates the file at propFilePath using UTF-8 encoding.
                writer = new XmlTextWriter(pr_xmlData.propFilePath, System.Text.Encoding.UTF8);

                writer.Formatting = Formatting.Indented;
                // Passing true marks the XML declaration as standalone.
                writer.WriteStartDocument(true);
                writer.WriteStartElement(pr_xmlData.propStartElement);

                table = pr_xmlData.propElementData;

                if (isCode)
                {
                    // Hashtable enumeration does not follow insertion order, so elements are
                    // written in hash order; the loader matches by name, so the order does not
                    // matter on reading back.
                    foreach (DictionaryEntry de in table)
			        {
                        str = (string)de.Value ;

                        // Only non-empty values are coded; null and empty values are written
                        // unchanged.
                        if (str != null && !String.Empty.Equals(str))
                        {
                            if (!CodeCtrl.CodeString(
                                    true,
                                    AbComConst.CODE_FLG3_PARAM,
                                    str,
                                    out strOut
                                ))
                            {
                                ellerenException.SetParameter(EllerenException.OUT_MODE_ERROUT
                                                    , "Can not sava xml parameter(code).");
                                throw ellerenException;
                            }
                        }
                        else
                        {
                            strOut = str;
                        }

                        // A null value is written as an empty element, which a later load reads
                        // back as an empty string rather than null.
                        writer.WriteElementString(de.Key.ToString(), strOut);
                    }
                }
                else
                {
                    foreach (DictionaryEntry de in table)
			        {
			            // The cast requires every table value to be a string or null; the uncoded
			            // path writes the values exactly as stored.
			            writer.WriteElementString(de.Key.ToString() , (string)de.Value);
			        }
                }

                // Closes the start element, after which WriteEndDocument finishes the document.
                writer.WriteEndElement();
                writer.WriteEndDocument();

                retState = AbComConst.RET_XMLPM_SUCCESS;

            }
            catch (EllerenException me)
            {
                me.NtOutwithMode();
            }
            catch (Exception e)
            {
                // 上記以外のエラーはIOミドルの共通エラー
                ellerenException.SetParameter(e.Message);
                ellerenException.NtErrOutWithDialog();
            }
            finally
            {
                if (writer != null)
                    writer.Close();
                ellerenException.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }
            // RET_XMLPM_SUCCESS only when no exception occurred; otherwise RET_XMLPM_ERROR.
            return retState;
        }

    }
}

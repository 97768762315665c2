/*
 * Reads cell values from one worksheet of an .xlsx workbook through the Open XML SDK. Load opens
 * the file read-only and stores the workbook part and the worksheet part of the named sheet.
 * MultiLoad and JPLoad then find a cell by a reference such as "B3" and return its text, resolving
 * boolean and shared-string cells. Load must run before the lookup methods, since they use the
 * fields it sets. The document stays open until ExcelClose, or until a failure in one of the
 * methods closes it.
 */
namespace NorreRa.Localize 
{
    using System;
    using System.Linq;
    using DocumentFormat.OpenXml;
    using DocumentFormat.OpenXml.Packaging;
    using DocumentFormat.OpenXml.Spreadsheet;

    public class Excelsheet
    {
        //
        ///ドキュメント
        //
        private WorkbookPart wbPart;
        private WorksheetPart wsPart;
        private DocumentFormat.OpenXml.Packaging.SpreadsheetDocument document;

        //
        /// ワークブック読み込み
        //
        /*! 
         * 
         * @param fileName ファイルパス
         * @param sheetName シート名
         * */
        public void Load(string fileName, string sheetName)
        {
            //
            ///SpreadsheetDocの初期化
            //
            document = SpreadsheetDocument.Open(fileName, false);
            // Open is outside the try, so an unreadable file propagates directly. Once the file is
            // open, any failure below closes the document and rethrows the original exception.
            try
            {
                //
                /// ワークブックパートの初期化
                //
                wbPart = document.WorkbookPart;

                //
                /// シート名からシートを割り出す
                //
                Sheet theSheet = wbPart.Workbook.Descendants<Sheet>().Where(s => s.Name == sheetName).FirstOrDefault();

                // No sheet with exactly this name gives an ArgumentException whose message is the
                // literal "sheetName"; the catch below closes the document and rethrows it.
                if (theSheet == null)
                {
                    throw new ArgumentException("sheetName");
                }

                //
                /// シートからワークシートパートを取り出す
                //
                wsPart = (WorksheetPart)(wbPart.GetPartById(theSheet.Id));
            }
            catch (Exception e)
            {
                Console.WriteLine("Message:[" + e.Message + "]");
                document.Close();
                throw;
            }
        }
        //
        /// 多言語化移行ブック読み込み
        //
        /*! 
         * 
         * @param addressName 番地
         * @return String data
         * */
        public string MultiLoad(string addressName)
        {
            string value = null;

            //
            /// ワークシートから番地指定でセル取得
            //
            Cell theCell = wsPart.Worksheet.Descendants<Cell>().Where(c => c.CellReference == addressName).FirstOrDefault();

            try
            {
                //
                /// セルが取得できたら
                //
                if (theCell != null)
                {
                    // A cell without DataType, such as a plain number, returns this raw text. For
                    // a shared-string cell the raw text is an index, and "4" selects the fifth
                    // table entry. MultiLoad returns that entry's whole InnerText, all runs
                    // joined. Without a shared string table the index itself is returned.
                    value = theCell.InnerText;

                    //
                    /// セルの型がNULLでなければ
                    //
                    if (theCell.DataType != null)
                    {
                        //
                        /// セルの型を判定
                        //
                        switch (theCell.DataType.Value)
                        {
                            //
                            /// 真偽値であれば
                            //
                            case CellValues.Boolean:
                                string data = value;
                                // Boolean cells store 0 or 1; only "0" becomes FALSE, and any
                                // other text becomes TRUE.
                                switch (data)
                                {
                                    case "0":
                                        value = "FALSE";
                                        break;
                                    default:
                                        value = "TRUE";
                                        break;
                                }
                                break;

                            //
                            /// 文字列であれば
                            //
                            case CellValues.SharedString:

                                //
                                /// 共有テーブルを取得
                                //
                                SharedStringTablePart sstPart = wbPart.GetPartsOfType<SharedStringTablePart>().FirstOrDefault();

                                //
                                /// 共有テーブルが取得できたら
                                //
                                if (sstPart != null)
                                {
                                    //
                                    /// 共有テーブルからテキストを取得
                                    //
                                    value = sstPart.SharedStringTable.ElementAt(int.Parse(value)).InnerText;
                                }
                                break;
                        }
                    }
                }
            }
            catch (Exception e)
            {
                // A bad index is only printed. The document is closed, and value keeps the raw
                // cell text.
                Console.WriteLine("Message:[" + e.Message + "]");
                document.Close();
            }

            return value;
        }
        //
        /// 数値離し単語移行ブック読み込み
        //
        /*! 
         * 
         * @param addressName 番地
         * @return String data
         * */
        public string JPLoad(string addressName)
        {
            string value = null;

            //
            /// ワークシートから番地指定でセル取得
            //
            Cell theCell = wsPart.Worksheet.Descendants<Cell>().Where(c => c.CellReference == addressName).FirstOrDefault();

            try
            {
                //
                /// セルが取得できたら
                //
                if (theCell != null)
                {
                    // Same lookup as MultiLoad except for shared strings: it returns the text of
                    // the entry's first child element. A rich-text entry split into several runs
                    // therefore gives only its first run.
                    value = theCell.InnerText;

                    //
                    /// セルの型がNULLでなければ
                    //
                    if (theCell.DataType != null)
                    {
                        //
                        /// セルの型を判定
                        //
                        switch (theCell.DataType.Value)
                        {
                            //
                            /// 真偽値であれば
                            //
                            case CellValues.Boolean:
                                string data = value;
                                switch (data)
                                {
                                    case "0":
                                        value = "FALSE";
                                        break;
                                    default:
                                        value = "TRUE";
                                        break;
                                }
                                break;

                            //
                            /// 文字列であれば
                            //
                            case CellValues.SharedString:
                                //
                                /// 共有テーブルを取得
                                //
                                SharedStringTablePart sstPart = wbPart.GetPartsOfType<SharedStringTablePart>().FirstOrDefault();

                                //
                                /// 共有テーブルが取得できたら
                                //
                                if (sstPart != null)
                                {
                                    //
                                    /// 共有テーブルからテキストを取得
                                    //
                                    OpenXmlElement enumValue = sstPart.SharedStringTable.ElementAt(int.Parse(value)).FirstChild;
                                    // For an entry with no child elements, FirstChild is null and
                                    // this throws into the catch below; value then stays the raw
                                    // index.
                                    value = enumValue.InnerText;
                                }
                                break;
                            }
                        }
                }
            }
            catch (Exception e)
            {
                // As in MultiLoad, the message is printed, the document is closed, and whatever
                // value holds is returned.
                Console.WriteLine("Message:[" + e.Message + "]");
                document.Close();
            }

            return value;
        }
        //
        /// Excelクローズ
        //
        /*! 
         * 
         * @param None
         * @return None
         * */
        public void ExcelClose()
        {
            // Needs Load to have set document first.
            document.Close();
        }
    }
}

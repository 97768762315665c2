/*
 * Sets up a localizer for the MebMessage sheet: the base class reads the PC language, a second
 * AbStrLocalizer instance supplies the file path, and the path and sheet name are then passed to
 * the base.
 */
namespace NorreRa.Localize
{
    public class MsgLocalizer : AbStrLocalizer
    {
        /* 変数宣言部 */
        private string SheetName = "MebMessage";
        private AbStrLocalizer Path = new AbStrLocalizer();

        /* コンストラクタ */
        public MsgLocalizer()
        {
            /********************/
            /*　　言語取得　　　*/
            /********************/
            //パソコンの言語情報取得
            base.getLang();

            /********************/
            /*　　パス取得　　　*/
            /********************/
            string path = Path.getFilePath();

            /********************/
            /*　ファイル・シート名適用　*/
            /********************/
            base.setLocalizeID(path, SheetName);
        }
    }
}

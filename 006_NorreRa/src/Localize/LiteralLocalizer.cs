/*
 * Builds a localizer for the WebLiteral sheet: getLang, then a file path from a separate
 * AbStrLocalizer, then setLocalizeID.
 */
namespace NorreRa.Localize
{
    using System.IO;

    public class LiteralLocalizer : AbStrLocalizer
    {
        private string SheetName = "WebLiteral";
        private AbStrLocalizer Path = new AbStrLocalizer();

        public LiteralLocalizer()
        {
            getLang();
            string strAssetPath = Path.getFilePath();
            setLocalizeID(strAssetPath, SheetName);
        }
    }
}

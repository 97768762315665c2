/*
 * Licence-management records whose properties hold coded strings. Every property starts as ""
 * rather than null. Each concrete class has a private constructor and one eagerly created static
 * Instance, so each kind of record is shared process-wide and nothing resets it. The print and cut
 * records also report a fixed format version of "1" for what this program writes, which is
 * separate from propFormatVersion, the stored value.
 */
namespace NorreRa.Properties.Resource
{
    /// <summary>
    /// 管理情報リソース基底クラス(値はコード化された文字列)
    /// </summary>
    public abstract class AbPropResouece
    {
        public string propProductNo { get; set; } = "";
        public string propRipVersion { get; set; } = "";
        public string propAuthDate { get; set; } = "";
        public string propSerialKey { get; set; } = "";
        public string propPcID { get; set; } = "";
        public string propCancelKey { get; set; } = "";
        public string propLocaleID { get; set; } = "";
        public string propFormatVersion { get; set; } = "";
        public string propExpityDate { get; set; } = "";
        public string propUsageDate { get; set; } = "";
    }

    /// <summary>
    /// コピーキャット管理情報
    /// </summary>
    public class PropCopyCat : AbPropResouece
    {
        /// <summary>
        /// Created when the type is first initialised. The private constructor means this is the
        /// only PropCopyCat, and its field values persist between uses.
        /// </summary>
        public static readonly PropCopyCat Instance = new PropCopyCat();
        private PropCopyCat() { }

        public string propAuthMode { get; set; } = "";
        public string propUserid { get; set; } = "";
        public string propMailAddress { get; set; } = "";
        public string propComapanyName { get; set; } = "";
        public string propDivisionName { get; set; } = "";
        public string propAddress { get; set; } = "";
        public string propPrnPlotter { get; set; } = "";
    }

    /// <summary>
    /// リップ(印刷)管理情報
    /// </summary>
    public class PropRipPrn : AbPropResouece
    {
        public static readonly PropRipPrn Instance = new PropRipPrn();
        private PropRipPrn() { }

        /// <summary>本プログラムが書く管理情報のフォーマットバージョン</summary>
        public string propMyFormatVersion { get { return "1"; } }
    }

    /// <summary>
    /// カット管理情報
    /// </summary>
    public class PropRipCut : AbPropResouece
    {
        public static readonly PropRipCut Instance = new PropRipCut();
        private PropRipCut() { }

        /// <summary>本プログラムが書く管理情報のフォーマットバージョン</summary>
        public string propMyFormatVersion { get { return "1"; } }
    }

    /// <summary>
    /// 管理情報の既定値(未設定の状態)
    /// </summary>
    public class PropResourceDef : AbPropResouece
    {
        /// <summary>
        /// This carries only the base properties, all "", as the values for an unset record.
        /// </summary>
        public static readonly PropResourceDef Instance = new PropResourceDef();
        private PropResourceDef() { }
    }
}

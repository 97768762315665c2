/*
 * Gives the program one shared LiteralLocalizer and one shared MsgLocalizer. Each is created on
 * the first read of its property and the same object is returned afterwards.
 */
using NorreRa.ComConst;
using NorreRa.Resource;
using NorreRa.Initialize;
using NorreRa.Log;

namespace NorreRa.Localize
{
    /// <summary>
    /// 文字列ローカライズクラス
    /// </summary>
    public class PropLocalize
    {
        private static LiteralLocalizer objLiteral;
        private static MsgLocalizer objMessage;
        /// <summary>
        /// ローカライズ文字列取得
        /// </summary>
        public static LiteralLocalizer propLiteral
        {
            get
            {
                // The field stays null until the first read, so construction happens at most once
                // per field as long as it is never reset.
                if (objLiteral == null)
                {
                    objLiteral = new LiteralLocalizer();
                }

                return objLiteral;
            }
        }
        public static MsgLocalizer propMessage
        {
            get
            {
                if (objMessage == null)
                {
                    // Same lazy pattern as propLiteral, kept in its own field.
                    objMessage = new MsgLocalizer();
                }
                return objMessage;
            }
        }
    }
}

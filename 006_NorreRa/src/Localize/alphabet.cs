/*
 * Converts a 1-based column number to spreadsheet letters in bijective base 26: 28 gives "AB" and
 * 52 gives "AZ", while zero or a negative number gives an empty string.
 */
namespace NorreRa.Localize
{
    //↓以下ExcelからExcel24-7列目データ格納配列のポジション判定用ルーチン
    public static class alphabet
    {
        /// <summary>
        /// 列番号(数値)を列アドレス(アルファベット)に変換する
        /// </summary>
        /// <param name="self">int型の整数</param>
        /// <returns>列アドレス(アルファベット)</returns>
        public static string ToAlphabet(this int self)
        {
            if (self <= 0)
                return "";

            var mod = self % 26;
            // A remainder of 0 stands for Z, so the recursion continues with (self - 26) / 26.
            mod = mod == 0 ? 26 : mod;
            var alphabet = ((char)(mod + 64)).ToString();

            if (self == mod)
                return alphabet;

            var result = ((self - mod) / 26).ToAlphabet() + alphabet;
            return result;
        }
    }
}

namespace NorreRa.EllerenExcept
{
    /// <summary>
    /// 共通DLL関連の定数
    /// </summary>
    public static class NtComConst
    {
        /// <summary>ログレベル：メソッド開始・終了</summary>
        public const int NT_LOG_LV_STRT = 1;
        /// <summary>ログレベル：処理中間</summary>
        public const int NT_LOG_LV_MIDF = 2;
        /// <summary>起動成功(終了を待たない起動の戻り値)</summary>
        public const int NT_COMDLL_SUCCESS_OK = 1;
    }
}

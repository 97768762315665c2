namespace BelroRa
{
    /// <summary>
    /// ウィザードのメインフォームへ割り込みを通知するインターフェイス
    /// (InstanceMainForm.WzdMainFormInterruptに登録する)
    /// </summary>
    public interface IfWzdMainFormInterrupt
    {
        /// <summary>
        /// 「次へ」と同じ処理をメインフォームに行わせる
        /// </summary>
        void doNextEvent();
    }
}

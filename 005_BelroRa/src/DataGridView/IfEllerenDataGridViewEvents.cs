namespace BelroRa.DataGridView
{
    /// <summary>
    /// EllerenDataGridViewのイベント通知先インターフェイス
    /// </summary>
    public interface IfEllerenDataGridViewEvents
    {
        /// <summary>
        /// リンク列がクリックされた
        /// </summary>
        /// <param name="row">クリックされた行番号</param>
        void doLinkClickEvent(int row);
    }
}

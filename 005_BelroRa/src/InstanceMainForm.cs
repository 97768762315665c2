/*
 * Holds one process-wide reference to the main form's wizard interrupt interface. Wizard page
 * controllers such as WzdCtrlOptionProxy read it to call doNextEvent.
 */
namespace BelroRa
{
    #region InstanceMainForm
    /// <summary>
    /// TelriVikealMainFormの参照インスタンスクラス
    /// </summary>
    public sealed class InstanceMainForm
    {
        private static volatile IfWzdMainFormInterrupt instance = null;
        private static object syncRoot = new object();

        /// <summary>
        /// IfWzdMainFormInterruptのインスタンスを取得する
        /// </summary>
        public static IfWzdMainFormInterrupt WzdMainFormInterrupt
        {
            get
            {
                return instance;
            }
            set
            {
                // Only the first non-null assignment sticks. Once instance is set, later values
                // are ignored, and assigning null leaves it unset.
                if (instance == null)
                {
                    // ロック
                    lock (syncRoot)
                    {
                        instance = value;
                    }
                }

            }
        }
    }
    #endregion InstanceMainForm
}

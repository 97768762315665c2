/*
 * Plain data classes for the launcher settings: one entry per update tool and one per application
 * to launch. The XML loaders create an entry only when its required fields are set and LaunchOrder
 * is non-zero, so a loaded entry never has order 0.
 */
namespace TelriVik.Launcher
{
    public class UpdateLaunchCtrl
    {
        public UpdateLaunchCtrl()
        {
            // Flags start false, which is also the value the loaders keep when the matching XML
            // element is missing.
            this.IsOwner = false;
            this.IsWait = false;
            this.IsSearchDir = false;
        }

        /// <summary>
        /// プロダクト名
        /// </summary>
        public string ProductName { get; set; }
        /// <summary>
        /// 更新完了待ち設定
        /// </summary>
        public bool IsWait { get; set; }
        /// <summary>
        /// 起動順位
        /// </summary>
        public int LaunchOrder { get; set; }
        /// <summary>
        /// 更新ファイルディレクトリ
        /// </summary>
        public string UpdateDir { get; set; }
        /// <summary>
        /// 指定ディレクトリ内のサブディレクトリまで検索するか
        /// </summary>
        public bool IsSearchDir { get; set; }
        /// <summary>
        /// 更新対象プログラムのモジュール名
        /// </summary>
        public string UpdaterName { get; set; }
        /// <summary>
        /// 更新らいせんすの持ち主かどうか
        /// </summary>
        public bool IsOwner { get; set; }
    }

    public class AppLaunchCtrl
    {
        public AppLaunchCtrl()
        {
            this.IsWait = false;
            this.IsHide = false;
        }

        /// <summary>
        /// 起動モード
        /// </summary>
        public string LaunchMode { get; set; }
        public string AppName { get; set; }
        /// <summary>
        /// May be empty, because the loader fills it from an optional element and does not check
        /// it.
        /// </summary>
        public string Argment { get; set; }
        public bool IsWait { get; set; }
        public bool IsHide { get; set; }
        /// <summary>
        /// 起動順位
        /// </summary>
        public int LaunchOrder { get; set; }
    }

}

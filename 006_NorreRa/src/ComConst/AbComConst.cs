/*
 * Shared compile-time constants, grouped by region: the launch-mode names for -m, licence status
 * codes, common-DLL return codes, cipher flags, sizes, seeds and key codes, registry root and
 * value names, resource sizes and DLL name parts, XML parameter result codes, folder and file
 * names, profile DataSet names, and log levels. The class is abstract and has no members other
 * than constants, so callers read it as AbComConst.NAME or inherit from it. Because these are
 * const, the compiler copies each value into every caller, so changing one needs every dependent
 * assembly rebuilt.
 */
namespace NorreRa.ComConst
{
    /// <summary>
    /// 共通定数クラス
    /// (秘匿値・分割名・キー番号は本来の値ではなく、独自に決めた仮の値)
    /// </summary>
    public abstract class AbComConst
    {
        #region 起動モード(-m)
        /// <summary>
        /// The -m argument value is stored in InitData.ModeElleren exactly as given: in the tests
        /// "-m:" + MODE_RIPEXE yields ModeElleren == "rlpexe"'s constant unchanged, and callers
        /// then compare it against these strings.
        /// </summary>
        public const string MODE_LICENSE = "license";
        public const string MODE_RL7EXE = "rl7exe";
        public const string MODE_PROFILEMANAGER7 = "profilemanager7";
        public const string MODE_LAUNCHUPDATE = "launchupdate";
        public const string MODE_SETUP = "setup";
        public const string MODE_MPM_LICENSE = "mpmlicense";
        public const string MODE_SIMPLEPOP_LICENSE = "simplepoplicense";
        public const string MODE_CAMLINK2_LICENSE = "camlink2license";
        public const string MODE_PROGRAMDL = "programdl";
        public const string MODE_PROFILEDL = "profiledl";
        public const string MODE_RIPEXE = "ripexe";
        public const string MODE_MPMEXE = "mpmexe";
        public const string MODE_SIMPLEPOPEXE = "simplepopexe";
        public const string MODE_CAMLINK2EXE = "camlink2exe";
        public const string MODE_MPM_UNINST_LICENSE = "mpmuninstlicense";
        public const string MODE_SIMPLEPOP_UNINST_LICENSE = "simplepopuninstlicense";
        public const string MODE_CAMLINK2_UNINST_LICENSE = "camlink2uninstlicense";
        public const string MODE_PRINTERMANAGER = "printermanager";
        public const string MODE_PROFILEMANAGER = "profilemanager";
        public const string MODE_AGLICENSEPAGE = "aglicensepage";
        public const string MODE_NOTIFYSETTING = "notifysetting";
        /// <summary>
        /// The tests set ModeElleren to this value before running ConfirmLicense.
        /// </summary>
        public const string MODE_CONFIRMLICENSE = "confirmlicense";
        #endregion

        #region ライセンス状態
        /// <summary>認証済み(0:認証中, 1:認証済み, 2:認証済み(未使用))</summary>
        public const int LICENSE_STATUS_OK = 1;
        /// <summary>
        /// These codes overlap other groups: APP_LICENSE_CANCELLING and LICENSE_STATUS_OK are both
        /// 1, and APP_LICENSE_AUTHENTICATING equals NT_FAILED (0). Compare a result only against
        /// constants from its own group. ConfirmLicense.CheckLicenseApp returns
        /// APP_LICENSE_AUTHENTICATING when no licence is recorded.
        /// </summary>
        public const int APP_LICENSE_ERROR = -1;
        public const int APP_LICENSE_AUTHENTICATING = 0;
        public const int APP_LICENSE_CANCELLING = 1;
        public const int APP_LICENSE_RE_AUTHENTICATING = 2;
        #endregion

        #region 共通DLL戻り値
        /// <summary>
        /// RegFileAccess returns these codes: 1 for success and 0 for failure. This is the reverse
        /// of RET_XMLPM_*, where 0 means success.
        /// </summary>
        public const int NT_FAILED = 0;
        public const int NT_SUCCESS = 1;
        #endregion

        #region コード(暗号化)
        public const int CODE_FLG1_NW = 1;
        public const int CODE_FLG2_KEY = 2;
        public const int CODE_FLG3_PARAM = 3;
        /// <summary>
        /// Key and IV buffers each allow at most 256 units.
        /// </summary>
        public const int CODE_MAX_KEY_SIZE = 256;
        public const int CODE_MAX_IV_SIZE = 256;
        public const string CODE_SEED_KEY1 = "made-up-seed-key-one";
        public const string CODE_SEED_IV1 = "made-up-seed-iv-one";
        public const string CODE_SEED_KEY2 = "made-up-seed-key-two";
        public const string CODE_SEED_IV2 = "made-up-seed-iv-two";
        public const string CODE_SEED_KEY3 = "made-up-seed-key-three";
        public const string CODE_SEED_IV3 = "made-up-seed-iv-three";
        /// <summary>
        /// The eight key codes A to H are all distinct.
        /// </summary>
        public const int NT_SEC_KEY_CODE_A = 1101;
        public const int NT_SEC_KEY_CODE_B = 2202;
        public const int NT_SEC_KEY_CODE_C = 3303;
        public const int NT_SEC_KEY_CODE_D = 4404;
        public const int NT_SEC_KEY_CODE_E = 5505;
        public const int NT_SEC_KEY_CODE_F = 6606;
        public const int NT_SEC_KEY_CODE_G = 7707;
        public const int NT_SEC_KEY_CODE_H = 8808;
        public const int NT_SEC_KEY_CREATE_CREATE = 0;
        public const int NT_SEC_KEY_CREATE_PRN = 1;
        public const int NT_SEC_KEY_CREATE_CUT = 2;
        public const int NT_SEC_KEY_CREATE_WIN = 3;
        #endregion

        #region レジストリ
        /// <summary>
        /// In the tests this is the second argument to every RegFileAccess call.
        /// </summary>
        public const int REG_LOCAL_MACHINE = 2;
        public const int REG_MAX_KEY_SIZE = 1024;
        /// <summary>ルートキー(末尾に\を含む)</summary>
        public const string REG_KEY_ROOT = "SOFTWARE\\Galtenex\\";
        public const string REG_KEY_DEF_WEB = "ZenravikClient";
        public const string REG_KEY_DEF_RLP = "ZenravikRIP";
        public const string REG_KEY_INSTALLDIR = "InstallDir";
        public const string REG_KEY_BINDIR = "BinDir";
        public const string REG_KEY_PROFILE = "ProfileDir";
        public const string REG_KEY_PROFILE_SEARCH = "ProfileSearch";
        /// <summary>
        /// With RLP_ADMIN_CHECK_USERS, the tests show this value name becoming a file named
        /// RipVersion inside the key's folder under the products path.
        /// </summary>
        public const string REG_KEY_RIP_VERSION = "RipVersion";
        public const string REG_KEY_ELLEREN_SETTING = "EllerenSetting";
        public const string REG_KEY_USERID = "UserID";
        public const string REG_KEY_EXE_CHECK = "ExeCheck";
        /// <summary>
        /// Values 0 to 3 are passed as the first argument of RegFileAccess; USERS (3) is the mode
        /// the tests use for file-backed entries.
        /// </summary>
        public const int RLP_ADMIN_CHECK_NO = 0;
        public const int RLP_ADMIN_CHECK_ON = 1;
        public const int RLP_ADMIN_CHECK_ADMIN = 2;
        public const int RLP_ADMIN_CHECK_USERS = 3;
        public const string RLP_ARG_G_ADMIN = "admin";
        public const string RLP_ARG_G_USERS = "users";
        #endregion

        #region リソース(管理情報)
        /// <summary>
        /// QUARTER and HALF really are a quarter and a half of RES_SIZE_USER_MAX (256 and 512 of
        /// 1024); DEF equals QUARTER.
        /// </summary>
        public const int RES_MAX_SIZE = 256;
        public const int RES_SIZE_USER_DEF = 256;
        public const int RES_SIZE_USER_QUARTER = 256;
        public const int RES_SIZE_USER_HALF = 512;
        public const int RES_SIZE_USER_MAX = 1024;
        /// <summary>
        /// Read in order NAME1 to NAME4, each set of parts forms a file name ending in ".dll". The
        /// cut and print sets differ only in their third part.
        /// </summary>
        public const string ZENRAVIK_CUTDLL_NAME1 = "Made";
        public const string ZENRAVIK_CUTDLL_NAME2 = "Up";
        public const string ZENRAVIK_CUTDLL_NAME3 = "Cut";
        public const string ZENRAVIK_CUTDLL_NAME4 = ".dll";
        public const string ZENRAVIK_PRNDLL_NAME1 = "Made";
        public const string ZENRAVIK_PRNDLL_NAME2 = "Up";
        public const string ZENRAVIK_PRNDLL_NAME3 = "Prn";
        public const string ZENRAVIK_PRNDLL_NAME4 = ".dll";
        #endregion

        #region XMLパラメータ
        /// <summary>
        /// The values run 0 for success, 1 for no file yet, and -1 for error. In the tests,
        /// LoadXmlParam returns RET_XMLPM_NOTFILE before anything has been saved.
        /// </summary>
        public const int RET_XMLPM_SUCCESS = 0;
        public const int RET_XMLPM_NOTFILE = 1;
        public const int RET_XMLPM_ERROR = -1;
        public const string PARAM_PROXY_FILE = "Proxy.xml";
        #endregion

        #region フォルダ・ファイル
        /// <summary>
        /// These start with a backslash, so they must be appended to a base directory by string
        /// concatenation. Path.Combine treats a rooted second path as absolute and would drop the
        /// base. UNZIP_TEMP_FOLDER has no leading backslash and so is combined differently.
        /// </summary>
        public const string DOWNLOAD_FOLDER_PROGRAM = "\\Download\\Program";
        public const string DOWNLOAD_FOLDER_PROFILE = "\\Download\\Profile";
        public const string BACKUP_PROGRAM_FOLDER = "\\Backup\\Program";
        public const string BACKUP_PROFILE_FOLDER = "\\Backup\\Profile";
        public const string TEMP_FOLDER = "\\Temp";
        public const string UNZIP_TEMP_FOLDER = "ZenravikUnzip";
        /// <summary>
        /// The extension includes its leading dot.
        /// </summary>
        public const string UPDATE_FILE_NAME_EXTENSION = ".rlarp";
        public const string PROFILE_INSTALL_LIST = "ProfileInstallList.xml";
        public const string PROFILE_MDB_NAME = "Profile.mdb";
        #endregion

        #region プロファイルDB(DataSet)
        /// <summary>
        /// These are DataSet table names; DS_CLM_NAME_NAME is the column read from them.
        /// </summary>
        public const string DS_TBLKEY_MODEL = "Model";
        public const string DS_TBLKEY_AREA = "AreaName";
        public const string DS_TBLKEY_COLORSET = "ColorsetName";
        public const string DS_CLM_NAME_NAME = "Name";
        #endregion

        #region ログ
        /// <summary>ランチャーのログ文字列ID</summary>
        public const int NT_LOG_ST_LANC = 12;
        /// <summary>デバッグ用ログレベル</summary>
        public const int ZENRAVIK_DEBUG_COM = 5;

        /// <summary>
        /// Levels 1 and 2 match NtComConst.NT_LOG_LV_STRT and NT_LOG_LV_MIDF.
        /// </summary>
        public enum LOG_MODELEVEL
        {
            LOG_LVL_NORMAL1 = 1,
            LOG_LVL_NORMAL2 = 2,
        }
        #endregion
    }
}

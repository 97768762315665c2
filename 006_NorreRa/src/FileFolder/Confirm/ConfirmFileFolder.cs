/*
 * Checks a file path chosen by the user: that it names a valid file in an existing folder, that
 * the file exists, or that it is not read-only. Each public method forwards to a private one,
 * which returns true on success. On failure it reports a localized message through
 * EllerenException using the caller's MsgMode and returns false instead of throwing.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;
using System.IO;

using NorreRa.ComConst;
using NorreRa.EllerenExcept;
using NorreRa.Localize;

namespace NorreRa.FileFolder.Confirm
{
    // ClassDescript: FileFolder管理
	public class ConfirmFileFolder
	{
		/// <summary>
		/// クラス名称（実装クラス名）
		/// </summary>
		private string i_className = "ConfirmFileFolder"; // Class Name
		/// <summary>
		/// コンストラクタ
		/// </summary>
		public ConfirmFileFolder()
		{
		}

        /// <summary>
        /// ファイルパス検証
        /// </summary>
        /// <param name="filepath"> ファイルパス </param>
        /// <param name="MsgMode">出力モード</param>
        /// <returns></returns>
		public bool ConfirmFileSelect(string filepath, int MsgMode) {
			return _ConfirmFileSelect(filepath, MsgMode);
		}
        /// <summary>
        /// ファイル存在確認
        /// </summary>
        /// <param name="filepath"> ファイルパス </param>
        /// <param name="MsgMode">出力モード</param>
        /// <returns></returns>
		public bool IsFileExist(string filepath, int MsgMode) {
			return _IsFileExist(filepath, MsgMode);
		}
        /// <summary>
        /// 書きこみ可能確認
        /// </summary>
        /// <param name="filepath"> ファイルパス </param>
        /// <param name="MsgMode">出力モード</param>
        /// <returns></returns>
		public bool IsWritable(string filepath, int MsgMode) {
			return _IsWritable(filepath, MsgMode);
		}

        private bool _ConfirmFileSelect(string filepath, int MsgMode) {
			bool ret = false;
			String checkStr = null;
			String dir = null;
			String fileName = null;
			// 使用不可能文字列 \ / : * ? " <> |
			char[] invalidFileNameChars = Path.GetInvalidFileNameChars();

			// The checks run in order and stop at the first failure: empty path (WCOM:004), bad or
			// blank file name (WCOM:006), path naming an existing directory (WCOM:006), missing
			// parent directory (WCOM:005). The file itself need not exist.
			EllerenException me = new EllerenException(i_className + "(_ConfirmFileSelect)");
			try {
				me.NtLogOut((int)AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"Start--->");
				checkStr = filepath;

				if (checkStr == null || checkStr == "") {   // 未選択時処理
					me.SetParameter(MsgMode,PropLocalize.propMessage.getString("WCOM:004")) ;
					throw me;
				}
				fileName = Path.GetFileName(checkStr);
				// Trimming makes a name made only of spaces fail the length check. A path ending
				// in a separator also gives an empty name.
				fileName = fileName.Trim();
				// ファイル名に不正な文字がある場合「不正な文字」
				if (fileName.IndexOfAny(invalidFileNameChars) >= 0 || fileName.Length == 0) {
					me.SetParameter(MsgMode,PropLocalize.propMessage.getString("WCOM:006")) ;
					throw me;
				}
				// 選択ファイルがディレクトリの場合「ディレクトリが選択された」
				if (Directory.Exists(checkStr)) {  // ファイルにディレクトリが選択された場合
					me.SetParameter(MsgMode,PropLocalize.propMessage.getString("WCOM:006")) ;
					throw me;
				}
				// A bare name such as "a.txt" yields an empty directory string, which
				// Directory.Exists treats as missing, so a name without a folder fails with
				// WCOM:005.
				dir = Path.GetDirectoryName(checkStr);	// ファイル名有り
				// パス指定内のディレクトリに存在しない。
				if (!Directory.Exists(dir)) {  // ディレクトリが存在しない場合
					me.SetParameter(MsgMode,PropLocalize.propMessage.getString("WCOM:005")) ;
					throw me;
				}
				ret = true;
			}
			catch (EllerenException ex) {
				ex.NtOutwithMode();
			}
			catch(Exception ez) {
				// Other exceptions, such as those from the Path calls, are shown as a warning
				// dialog rather than through MsgMode.
				me.SetParameter(ez.Message) ;
				me.NtWarnOutWithDialog() ;
			}
			finally {
				me.NtLogOut((int)AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"End <---");
			}
			return ret;
		}

        private bool _IsFileExist(string filepath, int MsgMode) {
			bool ret = false;
			EllerenException me = new EllerenException(i_className + "(_IsFileExist)");
			try {
				me.NtLogOut((int)AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"Start--->");
				// パス指定ファイルの存在確認
				if (!File.Exists(filepath)) {
					me.SetParameter(MsgMode, PropLocalize.propMessage.getString("WCOM:007")) ; 
					throw me;
				}
				ret = true;
			}
			catch (EllerenException ex) {
				ex.NtOutwithMode();
			}
			catch(Exception ez) {
				me.SetParameter(ez.Message) ;
				me.NtWarnOutWithDialog() ;
			}
			finally {
				me.NtLogOut((int)AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"End <---");
			}
			return ret;
		}

        private bool _IsWritable(string filepath, int MsgMode) {
			bool ret = false;
			EllerenException me = new EllerenException(i_className + "(_IsWritable)");
			try {
				me.NtLogOut((int)AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"Start--->");
				// File.GetAttributes throws for a missing path, which falls to the general catch
				// and shows a warning. Only an existing path flagged read-only gives WCOM:008.
				FileAttributes filepro = File.GetAttributes(filepath);
				if ((filepro & FileAttributes.ReadOnly) == FileAttributes.ReadOnly) {
					me.SetParameter(MsgMode,PropLocalize.propMessage.getString("WCOM:008")) ;
					throw me;
				}
				ret = true;
			}
			catch (EllerenException ex) {
				ex.NtOutwithMode();
			}
			catch(Exception ez) {
				me.SetParameter(ez.Message) ;
				me.NtWarnOutWithDialog() ;
			}
			finally {
				me.NtLogOut((int)AbComConst.LOG_MODELEVEL.LOG_LVL_NORMAL1,"End <---");
			}
			return ret;
		}
	}
        
}

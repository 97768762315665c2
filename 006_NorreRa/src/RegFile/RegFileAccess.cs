/*
 * Reads and writes single settings either through NtComDllCtrl or through one-line text files
 * under the products path from InitData. Each public entry method first resolves iCheck:
 * RLP_ADMIN_CHECK_ON becomes ADMIN or USERS from IsAdmin, and any other value is kept. Only ADMIN
 * goes to NtComDllCtrl; every other value uses the file named by GetRegFileName. Read1Line and
 * Write1Line handle file access, holding one ASCII line per file. Most methods log start and end
 * markers and turn unexpected exceptions into an error dialog, returning the failure code or a
 * default instead of throwing.
 */
using System;
using System.Security.Principal;
using System.Threading;
using System.Windows.Forms;
using System.Text;
using System.IO;

using NorreRa.Initialize;
using NorreRa.EllerenExcept;
using NorreRa.ComConst;
using NorreRa.NtComDll;

namespace NorreRa.RegFile {
	public class RegFileAccess {
		/// <summary>
		/// Prefix for the method labels given to each EllerenException logger.
		/// </summary>
		string i_className = "RegFileAccess";

		public RegFileAccess() {
		}

		/**
		 * Administratorのメンバ？
		 * @return 管理者権限がある場合はtrueを返す
		 */
		public bool IsAdmin()
		{
			WindowsPrincipal p;
			// Starts true, so if the cast or role check throws, the dialog is shown and callers
			// still get true and take the NtComDllCtrl path.
			bool ret = true;
			EllerenException export = new EllerenException(i_className + "(IsAdmin)");

			try {
				// Throws InvalidCastException when the current principal is not a
				// WindowsPrincipal. If none is set, p is null and IsInRole throws
				// NullReferenceException. Both end in the generic handler.
				p = (WindowsPrincipal)Thread.CurrentPrincipal;
				if (!p.IsInRole(WindowsBuiltInRole.Administrator)) {
					ret = false;
				}
			}
			catch (EllerenException meExcept) {
				meExcept.NtOutwithMode();
			}
			catch (Exception e) {
				// メッセージ表示
				export.SetParameter(e.Message);
				export.NtErrOutWithDialog();
			}
			finally {
				export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
			}

			return (ret);
		}

		/**
		 * 1行記載の文字列を取得します。（管理者権限有無で分離制御あり）
		 * @param iCheck 管理者で動作中の場合の分離を制御します。
		 *             RLP_ADMIN_CHECK_NO : 分離なし （強制にユーザ扱い）
		 *             RLP_ADMIN_CHECK_ON : 分離あり
		 *             RLP_ADMIN_CHECK_ADMIN : 分離あり 管理者
		 *             RLP_ADMIN_CHECK_USERS : 分離あり ユーザ（管理者以外）
		 * @param iKeyID キー種別
		 * @param wsKey キー名
		 * @param wsEntry エネリ名
		 * @param wsInputEntry [out]文字列
		 * @return [out] 0:ERROR, 0以外：Success
		 */
		public int GetSzEntry(int iCheck, int iKeyID, string wsKey, string wsEntry, out string wsInputEntry)
		{
			int ret = AbComConst.NT_FAILED;
			string line;
			int check = 0;
			EllerenException export = new EllerenException(i_className + "(GetSzEntry)");
			wsInputEntry = null;
			// The builder is handed to NtComDllCtrl.GetSzEntry, and its text is copied out only on
			// NT_SUCCESS.
			StringBuilder sb = new StringBuilder(AbComConst.REG_MAX_KEY_SIZE);

			try {
				export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
				check = iCheck;
				// Only ON is resolved at run time; NO, USERS and any unknown value all stay
				// non-ADMIN and use the file.
				if (iCheck == AbComConst.RLP_ADMIN_CHECK_ON) {
					if (IsAdmin())		// 管理者権限取得
					{
						check = AbComConst.RLP_ADMIN_CHECK_ADMIN;
					} else {
						check = AbComConst.RLP_ADMIN_CHECK_USERS;
					}
				}
				if (check == AbComConst.RLP_ADMIN_CHECK_ADMIN) {
					ret = NtComDllCtrl.GetSzEntry(iKeyID, wsKey, wsEntry, sb);
					if (ret == AbComConst.NT_SUCCESS) {
						wsInputEntry = sb.ToString();
					}
				} else {
					// VisualStudioデバッグ 動作起動方法 製品パスを参照します
					if (Read1Line(GetRegFileName(wsKey, wsEntry), out line)) {
						wsInputEntry = line; // 取得した文字
						ret = AbComConst.NT_SUCCESS;
					}
				}
			}
			catch (EllerenException meExcept) {
				meExcept.NtOutwithMode();
			}
			catch (Exception e) {
				// メッセージ表示
				export.SetParameter(e.Message);
				export.NtErrOutWithDialog();
			}
			finally {
				export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
			}

			return (ret);
		}

		/**
		 * 1行記載の文字列を設定します。（管理者権限有無で分離制御あり）
		 * @param iCheck 管理者で動作中の場合の分離を制御します。
		 *             RLP_ADMIN_CHECK_NO : 分離なし （強制にユーザ扱い）
		 *             RLP_ADMIN_CHECK_ON : 分離あり （存在しない場合はユーザ扱い）
		 *             RLP_ADMIN_CHECK_ADMIN : 分離あり 管理者
		 *             RLP_ADMIN_CHECK_USERS : 分離あり ユーザ（管理者以外）
		 * @param iKeyID キー種別
		 * @param wsKey キー名
		 * @param wsEntry エネリ名
		 * @param wsOutputEntry [in]文字列
		 * @return 0:ERROR, 0以外：Success
		 */
		public int SetSzEntry(int iCheck, int iKeyID, string wsKey, string wsEntry, string wsOutputEntry)
		{
			int ret = AbComConst.NT_FAILED;
			int check = 0;
			EllerenException export = new EllerenException(i_className + "(SetSzEntry)");

			try {
				export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
				check = iCheck;
				if (iCheck == AbComConst.RLP_ADMIN_CHECK_ON) {
					if (IsAdmin())		// 管理者権限取得
					{
						check = AbComConst.RLP_ADMIN_CHECK_ADMIN;
					} else {
						check = AbComConst.RLP_ADMIN_CHECK_USERS;
					}
				}
				if (check == AbComConst.RLP_ADMIN_CHECK_ADMIN) {
					ret = NtComDllCtrl.SetSzEntry(iKeyID, wsKey, wsEntry, wsOutputEntry);
				} else {
					// A null wsOutputEntry writes nothing but still counts as success, leaving any
					// existing file as it was.
					if (Write1Line(GetRegFileName(wsKey, wsEntry), wsOutputEntry)) { // VisualStudioデバッグ 動作起動方法 製品パスを参照します
						ret = AbComConst.NT_SUCCESS;
					}
				}
			}
			catch (EllerenException meExcept) {
				meExcept.NtOutwithMode();
			}
			catch (Exception e) {
				// メッセージ表示
				export.SetParameter(e.Message);
				export.NtErrOutWithDialog();
			}
			finally {
				export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
			}

			return (ret);
		}

		/**
		 * 1行記載の整数値を取得します。（管理者権限有無で分離制御あり）
		 * @param iCheck 管理者で動作中の場合の分離を制御します。
		 *             RLP_ADMIN_CHECK_NO : 分離なし （強制にユーザ扱い）
		 *             RLP_ADMIN_CHECK_ON : 分離あり
		 *             RLP_ADMIN_CHECK_ADMIN : 分離あり 管理者
		 *             RLP_ADMIN_CHECK_USERS : 分離あり ユーザ（管理者以外）
		 * @param iKeyID キー種別
		 * @param wsKey キー名
		 * @param wsEntry エネリ名
		 * @param dwInputEntry [out]整数値
		 * @return 0:ERROR, 0以外：Success
		 */
		public int GetDWordEntry(int iCheck, int iKeyID, string wsKey, string wsEntry, out UInt32 dwInputEntry)
		{
			int ret = AbComConst.NT_FAILED;
			string line;
			int check;
			EllerenException export = new EllerenException(i_className + "(GetDWordEntry)");
			dwInputEntry = 0;

			try {
				export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
				check = iCheck;
				if (iCheck == AbComConst.RLP_ADMIN_CHECK_ON) {
					if (IsAdmin())		// 管理者権限取得
					{
						check = AbComConst.RLP_ADMIN_CHECK_ADMIN;
					} else {
						check = AbComConst.RLP_ADMIN_CHECK_USERS;
					}
				}
				if (check == AbComConst.RLP_ADMIN_CHECK_ADMIN) {
					ret = NtComDllCtrl.GetDWordEntry(iKeyID, wsKey, wsEntry, ref dwInputEntry);
				} else {
					// VisualStudioデバッグ 動作起動方法 製品パスを参照します
					if (Read1Line(GetRegFileName(wsKey, wsEntry), out line)) {
						// Decimal text is expected. An empty file gives null and
						// ArgumentNullException, text like abc a FormatException, and -1 or
						// 4294967296 an OverflowException. Each shows the dialog, keeps NT_FAILED
						// and leaves dwInputEntry at 0.
						dwInputEntry = UInt32.Parse(line); // 取得した整数値
						ret = AbComConst.NT_SUCCESS;
					}
				}
			}
			catch (EllerenException meExcept) {
				meExcept.NtOutwithMode();
			}
			catch (Exception e) {
				// メッセージ表示
				export.SetParameter(e.Message);
				export.NtErrOutWithDialog();
			}
			finally {
				export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
			}

			return (ret);
		}

		/**
		 * 1行記載の整数値を設定します。（管理者権限有無で分離制御あり）
		 * @param iCheck 管理者で動作中の場合の分離を制御します。
		 *             RLP_ADMIN_CHECK_NO : 分離なし （強制にユーザ扱い）
		 *             RLP_ADMIN_CHECK_ON : 分離あり （存在しない場合はユーザ扱い）
		 *             RLP_ADMIN_CHECK_ADMIN : 分離あり 管理者
		 *             RLP_ADMIN_CHECK_USERS : 分離あり ユーザ（管理者以外）
		 * @param iKeyID キー種別
		 * @param wsKey キー名
		 * @param wsEntry エネリ名
		 * @param dwOutputEntry [in]整数値
		 * @return 0:ERROR, 0以外：Success
		 */
		public int SetDWordEntry(int iCheck, int iKeyID, string wsKey, string wsEntry, UInt32 dwOutputEntry)
		{
			int ret = AbComConst.NT_FAILED;
			string line;
			int check;
			EllerenException export = new EllerenException(i_className + "(SetDWordEntry)");

			try {
				export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
				check = iCheck;
				if (iCheck == AbComConst.RLP_ADMIN_CHECK_ON) {
					if (IsAdmin())		// 管理者権限取得
					{
						check = AbComConst.RLP_ADMIN_CHECK_ADMIN;
					} else {
						check = AbComConst.RLP_ADMIN_CHECK_USERS;
					}
				}
				if (check == AbComConst.RLP_ADMIN_CHECK_ADMIN) {
					ret = NtComDllCtrl.SetDWordEntry(iKeyID, wsKey, wsEntry, dwOutputEntry);
				} else {
					line = dwOutputEntry.ToString();
					if (Write1Line(GetRegFileName(wsKey, wsEntry), line)) { // VisualStudioデバッグ 動作起動方法 製品パスを参照します
						ret = AbComConst.NT_SUCCESS;
					}
				}
			}
			catch (EllerenException meExcept) {
				meExcept.NtOutwithMode();
			}
			catch (Exception e) {
				// メッセージ表示
				export.SetParameter(e.Message);
				export.NtErrOutWithDialog();
			}
			finally {
				export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
			}

			return (ret);
		}

		/**
		 * エントリの有無判定を行います。（管理者権限有無で分離制御あり）
		 * @param iCheck 管理者で動作中の場合の分離を制御します。
		 *             RLP_ADMIN_CHECK_NO : 分離なし （強制にユーザ扱い）
		 *             RLP_ADMIN_CHECK_ON : 分離あり
		 *             RLP_ADMIN_CHECK_ADMIN : 分離あり 管理者
		 *             RLP_ADMIN_CHECK_USERS : 分離あり ユーザ（管理者以外）
		 * @param iKeyID キー種別
		 * @param wsKey キー名
		 * @param wsEntry エネリ名
		 * @return true:エントリ存在、false:エントリ不在
		 */
		public bool IsExistEntry(int iCheck, int iKeyID, string wsKey, string wsEntry)
		{
			// Starts true, so an exception while checking reports the entry as existing.
			bool ret = true;
			int check;
			EllerenException export = new EllerenException(i_className + "(IsExistEntry)");

			try {
				export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
				check = iCheck;
				if (iCheck == AbComConst.RLP_ADMIN_CHECK_ON) {
					if (IsAdmin())		// 管理者権限取得
					{
						check = AbComConst.RLP_ADMIN_CHECK_ADMIN;
					} else {
						check = AbComConst.RLP_ADMIN_CHECK_USERS;
					}
				}
				if (check == AbComConst.RLP_ADMIN_CHECK_ADMIN) {
					ret = NtComDllCtrl.IsExistEntry(iKeyID, wsKey, wsEntry);
				} else {
					// On the file path, an entry exists exactly when its file exists; an empty
					// file still counts.
					ret = System.IO.File.Exists(GetRegFileName(wsKey, wsEntry));
				}
			}
			catch (EllerenException meExcept) {
				meExcept.NtOutwithMode();
			}
			catch (Exception e) {
				// メッセージ表示
				export.SetParameter(e.Message);
				export.NtErrOutWithDialog();
			}
			finally {
				export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
			}

			return (ret);
		}

		/**
		 * エントリ削除を行います。（管理者権限有無で分離制御あり）
		 * @param iCheck 管理者で動作中の場合の分離を制御します。
		 *             RLP_ADMIN_CHECK_NO : 分離なし （強制にユーザ扱い）
		 * 　　　　　　RLP_ADMIN_CHECK_ON : 分離あり
		 *             RLP_ADMIN_CHECK_ADMIN : 分離あり 管理者
		 *             RLP_ADMIN_CHECK_USERS : 分離あり ユーザ（管理者以外）
		 * @param iKeyID キー種別
		 * @param wsKey キー名
		 * @param wsEntry エネリ名
		 * @return 0:ERROR, 0以外：Success
		 */
		public int DelEntry(int iCheck, int iKeyID, string wsKey, string wsEntry)
		{
			int ret = AbComConst.NT_FAILED;
			int check;
			EllerenException export = new EllerenException(i_className + "(DelEntry)");

			try {
				export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
				check = iCheck;
				if (iCheck == AbComConst.RLP_ADMIN_CHECK_ON) {
					if (IsAdmin())		// 管理者権限取得
					{
						check = AbComConst.RLP_ADMIN_CHECK_ADMIN;
					} else {
						check = AbComConst.RLP_ADMIN_CHECK_USERS;
					}
				}
				if (check == AbComConst.RLP_ADMIN_CHECK_ADMIN) {
					ret = NtComDllCtrl.DelEntry(iKeyID, wsKey, wsEntry);
				} else {
					// A missing containing folder throws DirectoryNotFoundException, which shows
					// the dialog and returns NT_FAILED.
					File.Delete(GetRegFileName(wsKey, wsEntry));
					ret = AbComConst.NT_SUCCESS;	// ファイルが無い場合を削除成功扱い
				}
			}
			catch (EllerenException meExcept) {
				meExcept.NtOutwithMode();
			}
			catch (Exception e) {
				// メッセージ表示
				export.SetParameter(e.Message);
				export.NtErrOutWithDialog();
			}
			finally {
				export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
			}

			return (ret);
		}

		/**
		 * 指定エンコードで1行読込
		 * @param filePath 入力ファイル（絶対PATH）
		 * @param enc エンコード
		 * @param dataLine [out] 出力データ
		 * @return true:正常、false:ファイル読込エラー
		 */
		public bool Read1Line(string filePath, Encoding enc, out string dataLine) {
			bool ret = false;
			string readLine;
			EllerenException export = new EllerenException(i_className + "(Read1Line)");
			dataLine = null;

			try {
				export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
				if (System.IO.File.Exists(filePath)) {
					// This StreamReader constructor also detects byte order marks, so a file with
					// a BOM is read in the marked encoding instead of enc.
					StreamReader sr = new StreamReader(filePath, enc);
					// Only the first line is read; later lines are ignored.
					readLine = sr.ReadLine();
					sr.Close();
					if (readLine != null) {
						// Round-tripping through UTF-8 returns the same text, except that any
						// unpaired surrogate becomes U+FFFD.
						byte[] b = Encoding.UTF8.GetBytes(readLine);
						dataLine = Encoding.UTF8.GetString(b);
					} else {
						dataLine = null;
					}
					// True means the file existed and was read, even when it was empty and
					// dataLine is null; a missing file leaves false.
					ret = true;
				}
			}

			catch (EllerenException meExcept) {
				meExcept.NtOutwithMode();
			}
			catch (Exception e) {
				// メッセージ表示
				export.SetParameter(e.Message);
				export.NtErrOutWithDialog();
			}
			finally {
				export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
			}

			return ret;
		}

		/**
		 * 1行読込(us-ascii)
		 * @param filePath 入力ファイル（絶対PATH）
		 * @param dataLine [out] 出力データ
		 * @return true:正常、false:ファイル読込エラー
		 */
		public bool Read1Line(string filePath, out string dataLine) {
			bool ret = false;
			string readLine;
			EllerenException export = new EllerenException(i_className + "(Read1Line)");
			dataLine = null;

			try {
				export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
				if (System.IO.File.Exists(filePath)) {
					// ASCII decoding turns every byte above 0x7F into a question mark.
					StreamReader sr = new StreamReader(filePath, Encoding.GetEncoding("us-ascii"));
					readLine = sr.ReadLine();
					sr.Close();
					if (readLine != null) {
						byte[] b = Encoding.UTF8.GetBytes(readLine);
						dataLine = Encoding.UTF8.GetString(b);
					} else {
						dataLine = null;
					}
					ret = true;
				}
			}

			catch (EllerenException meExcept) {
				meExcept.NtOutwithMode();
			}
			catch (Exception e) {
				// メッセージ表示
				export.SetParameter(e.Message);
				export.NtErrOutWithDialog();
			}
			finally {
				export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
			}

			return ret;
		}

		/**
		 * 1行出力(us-ascii)
		 * @param filePath 出力ファイル（絶対PATH）
		 * @param dataLine 出力データ
		 * @return true:正常、false:ファイル出力エラー
		 */
		public bool Write1Line(string filePath, string dataLine) {
			bool ret = false;
			string readLine;
			EllerenException export = new EllerenException(i_className + "(Write1Line)");

			try {
				export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
				if (dataLine != null) {
					// Round-tripping through ASCII replaces each non-ASCII character with a
					// question mark before writing, e.g. é1 becomes ?1.
					byte[] b = Encoding.GetEncoding("us-ascii").GetBytes(dataLine);
					readLine = Encoding.GetEncoding("us-ascii").GetString(b);
					// append is false, so the file is replaced and holds this one line plus a line
					// terminator.
					StreamWriter sw = new StreamWriter(filePath, false, Encoding.GetEncoding("us-ascii"));
					sw.WriteLine(readLine);
					sw.Close();
				}
				// Also reached when dataLine is null, in which case nothing is written and true is
				// returned.
				ret = true;
			}

			catch (EllerenException meExcept) {
				meExcept.NtOutwithMode();
			}
			catch (Exception e) {
				// メッセージ表示
				export.SetParameter(e.Message);
				export.NtErrOutWithDialog();
			}
			finally {
				export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
			}

			return ret;
		}

		/**
		 * 指定キーからレジストリファイル名を生成します
		 * @param wsKey コンテナ名
		 * @param wsEntry ファイル名
		 * @return [out]レジストリファイル名
		 */
		public string GetRegFileName(string wsKey, string wsEntry) {
			string ret = null;
			int i1 = 0;
			int i2 = 0;

			// No try/catch here. A null wsKey, or a key shorter than REG_KEY_ROOT, throws to the
			// calling method, whose handler shows the dialog.
			if (wsKey.Equals(AbComConst.REG_KEY_ROOT)) {
				ret = string.Format("{0}\\{1}", InitData.Instance.GaltenexProductsPath, wsEntry);
			} else {
				// The first REG_KEY_ROOT.Length characters are dropped without checking that they
				// match the root. For example, with a root length of 4 and a key length of 9,
				// Substring(4, 5) keeps the last 5 characters as the subfolder part.
				i1 = AbComConst.REG_KEY_ROOT.Length;
				i2 = wsKey.Length - AbComConst.REG_KEY_ROOT.Length;

				// Any separator at the start of that remainder is kept, so it sits next to the one
				// added by the format string.
				ret = string.Format("{0}\\{1}\\{2}", InitData.Instance.GaltenexProductsPath, wsKey.Substring(i1, i2), wsEntry);

			}
			return ret;
		}
	}
}

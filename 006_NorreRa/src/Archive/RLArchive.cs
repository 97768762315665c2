/*
 * Extracts a zip-format archive into a folder and builds one from a folder's files, using the
 * DotNetZip ZipFile type. Both static methods follow the same shape: log a start marker, do the
 * work inside try, route any failure into an EllerenException dialog or its own output mode,
 * dispose the ZipFile in finally and log an end marker. The bool result is true only when the try
 * block ran to its end. Callers therefore see false after any error, even if some files were
 * already written.
 */
using Ionic.Zip;
using NorreRa.EllerenExcept;
using System;
using System.IO;
using System.Text;

namespace NorreRa.Archive {
    /// <summary>
    /// redmine#8065対応
    /// </summary>
	public class RLArchive {
        public RLArchive() {

        }

        /// <summary>
        /// RLARPファイルを展開する関数
        /// </summary>
        /// <param name="rlarpFile"></param>
        /// <param name="saveFolder"></param>
        /// <returns></returns>
        public static bool UnCompress_rlarp(string rlarpFile, string saveFolder) {
            string unCompressName = null;
            // The name of the last extracted entry is discarded here; callers that need it use the
            // ref overload.
            return UnCompress_rlarp(rlarpFile, saveFolder, ref unCompressName);
        }

         /// <summary>
        /// RLARPファイルを展開する関数
        /// </summary>
        /// <param name="rlarpFile"></param>
        /// <param name="saveFolder"></param>
        /// <returns></returns>
        public static bool UnCompress_rlarp(string rlarpFile, string saveFolder, ref string unCompressName) {
            bool ret = false;
            string fileName = null;
            EllerenException export = new EllerenException("RLArchive(UnCompress_rlarp)");

            ZipFile comp = null;
            try {
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
                comp = ZipFile.Read(rlarpFile);
            　　comp.ExtractExistingFile = ExtractExistingFileAction.OverwriteSilently;
                // basePath always ends with exactly one separator, e.g. C:\out\ for both C:\out
                // and C:\out\, so the prefix test below cannot match a sibling folder such as
                // C:\outside.
                string basePath = Path.GetFullPath(saveFolder).TrimEnd(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar) + Path.DirectorySeparatorChar;
                foreach (var entry in comp) {
                    string destPath = Path.GetFullPath(Path.Combine(saveFolder, entry.FileName));
                    // Appending a separator to destPath lets an entry that resolves to the folder
                    // itself pass. An entry like ..\x.txt under C:\out resolves to C:\x.txt\ and
                    // is rejected, and the exception ends the loop, leaving earlier entries on
                    // disk.
                    if (!(destPath + Path.DirectorySeparatorChar).StartsWith(basePath, StringComparison.OrdinalIgnoreCase)) {
                        throw new InvalidDataException("Invalid entry path: " + entry.FileName);
                    }
                    entry.Extract(saveFolder);
                    fileName = System.IO.Path.GetFileName(entry.FileName);
                    // Overwritten on every entry, so after the loop it holds only the last entry's
                    // bare file name, which is empty for a directory entry.
                    unCompressName = fileName;
                    //ディレクトリの下の指定したファイル名のファイル
                    string dirPath = Path.Combine(saveFolder, Path.GetDirectoryName(entry.FileName));
                    Directory.CreateDirectory(dirPath);
                    string filepath = Path.Combine(dirPath, fileName);
                    // Clearing ReadOnly lets later overwrites or deletions of the extracted file
                    // succeed; all other attribute bits are kept.
                    FileAttributes newFA = File.GetAttributes(filepath);
                    // ファイルを読み取り専用にする属性をビット演算で打ち消す.
                    newFA &= ~FileAttributes.ReadOnly;
                    // 属性を変更する.
                    File.SetAttributes(filepath, newFA);
                }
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
                if (comp != null) {
                    comp.Dispose();
                }
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }

            return (ret);
        }

        /// <summary>
        /// RLARPを作成する関数
        /// </summary>
        /// <param name="rlarpFile"></param>
        /// <param name="compressFolder"></param>
        /// <returns></returns>
        public static bool Compress_rlarp(string rlarpFile, string compressFolder) {
            bool ret = false;
             EllerenException export = new EllerenException("RLArchive(Compress_rlarp)");
            ZipFile comp = null;
            
            try {
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "Start--->");
                // Every file under compressFolder, at any depth, is included. An empty folder
                // makes no Save call, so no archive is written while true is still returned.
                string[] files = System.IO.Directory.GetFiles(compressFolder, "*", System.IO.SearchOption.AllDirectories);
                // Entry names are stored in the Shift_JIS code page rather than the library
                // default.
                comp = new ZipFile(Encoding.GetEncoding("shift_jis"));
                foreach (string fileName in files) {
                    comp.AddFile(fileName);
                    // Save runs after each AddFile, so the archive on disk is rewritten once per
                    // file and holds every file added so far.
                    comp.Save(rlarpFile);
                }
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
                if (comp != null) {
                    comp.Dispose();
                }
                export.NtLogOut(NtComConst.NT_LOG_LV_STRT, "End <---");
            }
            return (ret);
        }
    }
}

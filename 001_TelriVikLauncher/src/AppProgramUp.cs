/*
 * Applies a downloaded program update by launching AppWebcUpdate.exe from the unpacked temporary
 * folder. initializeApp copies the downloaded archive named by ActionInfoLauncher.DLProgramPath
 * into a dated backup folder and records the copy in BackupProgramFilePath. processStart then
 * passes that path, the entry assembly's location and several mode and registry arguments to the
 * updater without waiting, and processFinish deletes the downloaded archive. AppRIPExe calls these
 * in that order after checkDLProgram has unpacked the archive and set DLProgramPath.
 */
using System;
using System.IO;
using System.Windows.Forms;
using System.Reflection;

using NorreRa.EllerenExcept;
using NorreRa.Initialize;
using NorreRa.ComConst;

namespace TelriVik.Launcher
{
	/// <summary>
	/// アプリケーション管理プロセス(Appcontroller.exe)からAppWebcUpdate.exeを起動するクラス。
	/// </summary>
	internal class AppProgramUp : AbAppExecute
	{
		/// <summary>起動モジュール名</summary>
		static string	           moduleName       = "AppWebcUpdate.exe";

		/// <summary>
		/// AppProgramUpコンストラクタ
		/// </summary>
		public AppProgramUp()
		{
			i_className = "AppProgramUp";
		}

		/// <summary>
		/// アプリケーション初期化処理。
		/// </summary>
		/// <returns>true:起動成功 false:起動失敗</returns>
		public override bool initializeApp()
		{
			bool							result     = false;
			DateTime						now        = DateTime.Now;

			string							bkPath;
			string							bkFileName;
			string							bkNameOnly;

			EllerenException					mioe = new EllerenException(i_className + "(initializeApp)");
			try
			{
				string                      dayDir;

				// The folder name comes from the current time formatted with
				// ActionInfoLauncher.dtFormat, and CreateDirectory leaves an existing folder as it
				// is.
				dayDir = now.ToString(ActionInfoLauncher.dtFormat);
				bkPath = ActionInfoLauncher.Instance.ZenravikClientPath + AbComConst.BACKUP_PROGRAM_FOLDER + "\\" + dayDir;

				Directory.CreateDirectory(bkPath);

				bkNameOnly = System.IO.Path.GetFileName(ActionInfoLauncher.Instance.DLProgramPath);
				// File.Copy does not overwrite, so if a file of this name is already in the folder
				// it throws, and the method returns false after the error dialog.
				bkFileName = bkPath + "\\" + bkNameOnly;

				//DLプログラムをバックアップフォルダにコピー
				File.Copy(ActionInfoLauncher.Instance.DLProgramPath, bkFileName);

				//頒布側で適用後に元のプログラムを移動するパスの設定を行う
				ActionInfoLauncher.Instance.BackupProgramFilePath = bkFileName;

				result = true;
			}
			catch(EllerenException e)
			{
				e.NtOutwithMode();
			}
			catch(Exception e)
			{
				mioe.SetParameter(e.Message);
				mioe.NtErrOutWithDialog();
			}
			finally
			{
				mioe.NtLogOut(NtComConst.NT_LOG_LV_STRT , "End <---");
			}

			return result;
		}

		/// <summary>
		/// 起動処理実行。
		/// </summary>
		/// <returns>true:起動成功 false:起動失敗</returns>
		public override bool processStart()
		{
			string						  updatePgDir;
			string						  appPgPath;
			string						  path ;
 			string                        arg  ;
            int                           ret = 0;

			EllerenException                 mioe = new EllerenException(i_className + "(processStart)");
			try
			{
            	mioe.NtLogOut(NtComConst.NT_LOG_LV_STRT , "Start--->");

				//メモリ上のパスを取得
				Assembly myAssembly = Assembly.GetEntryAssembly();
				// The running launcher's own path is later passed to the updater through
				// ARG_THISPATH_ARG.
				appPgPath = myAssembly.Location;

				//更新プログラムのDir
				updatePgDir = System.IO.Path.GetTempPath() + AbComConst.UNZIP_TEMP_FOLDER;
				
				// The updater is searched for recursively in the temp folder that unCompress
				// fills. The first match is used, and when there is no match an error is thrown,
				// so the method returns false.
				string[] exefiles = Directory.GetFiles(updatePgDir, moduleName, SearchOption.AllDirectories);
				if (exefiles.Length <= 0)
				{
					mioe.SetParameter(EllerenException.OUT_MODE_ERROUT, "verification file is not exist.");
					throw mioe;
				}
				path = exefiles[0];
				
				string modeArg = ActionInfoLauncher.Instance.getArgMode(AbComConst.MODE_RIPEXE);
	
				string argreg = ActionInfoLauncher.Instance.getArgRipReg() + ActionInfoLauncher.Instance.getArgEllerenReg();
				
				string batarg = ActionInfoLauncher.Instance.getArgBat();

				string bkArg = ActionInfoLauncher.Instance.getArgBackupPath(ActionInfoLauncher.Instance.BackupProgramFilePath);

				string keyword = ActionInfoLauncher.Instance.getArgKeyWord("miwsupdate");

				string thispathArg = String.Format(ActionInfoLauncher.ARG_THISPATH_ARG, appPgPath);
					
				// The argument order is mode, bat, registry, backup path, keyword, this path, then
				// the hide switch.
				arg = modeArg +	batarg + argreg + bkArg +
					  keyword + thispathArg + ActionInfoLauncher.ARG_HIDE;

				ret = AppExecute(path, arg, null, false, false);
			}
			catch(EllerenException e)
			{
				e.NtOutwithMode();
			}
			catch(Exception e)
			{
				mioe.SetParameter(e.Message);
				mioe.NtErrOutWithDialog();
			}
			finally
			{
				mioe.NtLogOut(NtComConst.NT_LOG_LV_STRT , "End <---");
			}
			
			if (ret == (int)AppExecRC.EXEC_END_SUCC)
			{
				return true;
			}
			else
			{
				return false;
			}
		}

		/// <summary>
		/// 終了処理。
		/// </summary>
		public override void processFinish()
		{
			//DLプログラムファイルの削除
			if(File.Exists(ActionInfoLauncher.Instance.DLProgramPath))
			{
				// The archive is deleted only if it still exists, so a second call does nothing.
				File.Delete(ActionInfoLauncher.Instance.DLProgramPath);
			}
		}
	}
}

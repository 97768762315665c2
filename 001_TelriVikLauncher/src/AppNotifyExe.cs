/*
 * Launches the notification module AppWebcNotify.exe from the client's Bin folder, with arguments
 * built from InitData and the ActionInfoLauncher argument templates. processStart logs its start
 * and end, builds the path and the argument string, and hands both to the inherited AppExecute.
 * Any exception is reported through EllerenException and is not rethrown. The result is true only
 * when AppExecute's return code equals EXEC_END_SUCC, and AppRIPExe creates this class with the
 * parameterless constructor before it starts the RIP.
 */
using System;
using System.Diagnostics;

using NorreRa.EllerenExcept;

using NorreRa.Initialize;

namespace TelriVik.Launcher
{
	/// <summary>
	/// アプリケーション管理プロセス(Appcontroller.exe)からAppWebcNotify.exeを起動するクラス。
	/// </summary>
	internal class AppNotifyExe : AbAppExecute
	{
		/// <summary>起動モジュール名</summary>
		static string	           moduleName        = "AppWebcNotify.exe";

		/// <summary>起動モジュールの終了を待つかどうか</summary>
		private bool               Iswait;

		/// <summary>
		/// AppNotifyコンストラクタ
		/// </summary>
		public AppNotifyExe()
		{
			i_className = "AppNotifyExe";
			// The parameterless constructor sets the wait flag to true, while the other
			// constructor takes the flag from the caller.
			Iswait = true;
		}
		
		/// <summary>
		/// AppNotifyコンストラクタ
		/// </summary>
		/// <param name="iswait">起動モジュールの終了を待つかどうか</param>
		public AppNotifyExe(bool iswait)
		{
			Iswait = iswait;
		}

		/// <summary>
		/// 起動処理実行。
		/// </summary>
		/// <returns>true:起動成功 false:起動失敗</returns>
		public override bool processStart()
		{
 			string						  path ;
 			string                        arg  ;
            int                           ret = 0;

            EllerenException                 mioe = new EllerenException(i_className + "(processStart)");
			try
			{
            	mioe.NtLogOut(NtComConst.NT_LOG_LV_STRT , "Start--->");

				path = ActionInfoLauncher.Instance.ZenravikClientPath + "\\Bin\\" + moduleName;

				Trace.WriteLine(path);

				// The pieces are joined in a fixed order: RIP registry, web registry and mode,
				// then the HKLM flag and the setting argument, each of which adds an empty string
				// when its condition is not met.
				arg = String.Format(ActionInfoLauncher.ARG_REG_RIP, InitData.Instance.ArgRegRLP) + 
					  String.Format(ActionInfoLauncher.ARG_REG_WEB, InitData.Instance.ArgRegWeb) +
					  String.Format(ActionInfoLauncher.ARG_ELLEREN_MODE, InitData.Instance.ModeElleren) +
					  ((InitData.Instance.AcsHKLM)? "" : ActionInfoLauncher.ARG_NOTACSHKLM) +
					  ((InitData.Instance.AppSettingPath != null) ? String.Format(ActionInfoLauncher.ARG_APPSETTINGPATH, "ProgramDownloadSetting.xml") : "");
				Trace.WriteLine(arg);

				ret = AppExecute(path, arg, null, Iswait, false);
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
			
			// If an exception is caught before AppExecute returns, ret keeps its initial value,
			// and that value decides the result.
			if (ret == (int)AppExecRC.EXEC_END_SUCC)
			{
				return true;
			}
			else
			{
				return false;
			}
		}
	}
}

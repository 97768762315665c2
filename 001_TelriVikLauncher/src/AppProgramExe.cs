/*
 * Launches AppWebcProgram.exe from the client's Bin folder with the RIP and web registry
 * arguments. It adds the no-HKLM flag and the application setting path when they apply. The launch
 * passes false for the wait flag, exceptions are reported through EllerenException, and true is
 * returned only for EXEC_END_SUCC.
 */
using System;


using NorreRa.EllerenExcept;
using NorreRa.Initialize;

namespace TelriVik.Launcher
{
	/// <summary>
	/// アプリケーション管理プロセス(Appcontroller.exe)からAppWebcProgram.exeを起動するクラス。
	/// </summary>
	internal class AppProgramExe : AbAppExecute
	{
		/// <summary>起動モジュール名</summary>
		static string	           moduleName     = "AppWebcProgram.exe";

		/// <summary>
		/// AppProgramExeコンストラクタ
		/// </summary>
		public AppProgramExe()
		{
			i_className = "AppProgramExe";
		}

		/// <summary>
		/// 起動処理実行。
		/// </summary>
		/// <returns>true:起動成功 false:起動失敗</returns>
		public override bool processStart()
		{
 			string						  path    ;
 			string                        arg     ;
            int                           ret     = 0;

            EllerenException                 mioe = new EllerenException(i_className + "(processStart)");
			try
			{
            	mioe.NtLogOut(NtComConst.NT_LOG_LV_STRT , "Start--->");

				path = ActionInfoLauncher.Instance.ZenravikClientPath + "\\Bin\\" + moduleName;
				
				arg = String.Format(ActionInfoLauncher.ARG_REG_RIP, InitData.Instance.ArgRegRLP) + 
					  String.Format(ActionInfoLauncher.ARG_REG_WEB, InitData.Instance.ArgRegWeb);
				if (!InitData.Instance.AcsHKLM)
				{
					arg += ActionInfoLauncher.ARG_NOTACSHKLM;
				}
				// The setting-path argument is added only when InitData.AppSettingPath is
				// non-null, so an empty string would still be formatted in.
				if(InitData.Instance.AppSettingPath != null)
				{
					arg += String.Format(ActionInfoLauncher.ARG_APPSETTINGPATH, InitData.Instance.AppSettingPath);
				}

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
			
			// ret starts at 0, so an exception caught before AppExecute returns leaves that value
			// to be compared.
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

/*
 * Launches AppWebcProfile.exe from the client's Bin folder after first running InstallProfile. It
 * passes the RIP and web registry arguments, plus a flag when HKLM cannot be accessed. Exceptions
 * are logged or shown through EllerenException, and the method returns true only when AppExecute
 * reports EXEC_END_SUCC.
 */
using System;


using NorreRa.EllerenExcept;

using NorreRa.Initialize;

namespace TelriVik.Launcher
{
	/// <summary>
	/// アプリケーション管理プロセス(Appcontroller.exe)からAppWebcProfile.exeを起動するクラス。
	/// </summary>
	internal class AppProfileExe : AbAppExecute
	{
		/// <summary>起動モジュール名</summary>
		static string	           moduleName     = "AppWebcProfile.exe";

		/// <summary>起動モジュールの終了を待つかどうか</summary>
		private bool               IsWait         ;

		/// <summary>
		/// AppProfileExeコンストラクタ
		/// </summary>
		public AppProfileExe()
		{
			// IsWait is not assigned here, so it keeps its default false and is passed to
			// AppExecute as false.
			i_className = "AppProfileExe";
		}
		
		/// <summary>
		/// AppProfileExeコンストラクタ
		/// </summary>
		public AppProfileExe(bool iswait)
		{
			IsWait = iswait;
		}

		/// <summary>
		/// 起動処理実行。
		/// </summary>
		/// <returns>true:起動成功 false:起動失敗</returns>
		public override bool processStart()
		{
 			string						  path ;
 			string                        arg  ;
            int                           ret  = 0;

            EllerenException                 mioe = new EllerenException(i_className + "(processStart)");
			try
			{
            	mioe.NtLogOut(NtComConst.NT_LOG_LV_STRT , "Start--->");

				//プロファイルのインストール処理
				InstallProfile();

				path = ActionInfoLauncher.Instance.ZenravikClientPath + "\\Bin\\" + moduleName;
				
				arg = String.Format(ActionInfoLauncher.ARG_REG_RIP, InitData.Instance.ArgRegRLP) + 
					  String.Format(ActionInfoLauncher.ARG_REG_WEB, InitData.Instance.ArgRegWeb);
				if (!InitData.Instance.AcsHKLM)
				{
					arg += ActionInfoLauncher.ARG_NOTACSHKLM;
				}
				
				ret = AppExecute(path, arg, null, IsWait, false);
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
			// to be compared against EXEC_END_SUCC.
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

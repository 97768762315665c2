/*
 * Starts the profile manager batch in place of the RIP, reusing AppRIPExe's argument splitting and
 * process launch. initializeApp only splits InitData.ArgBat into i_batFileName and i_batArg,
 * skipping the base class's resource loading and license setup. It must run first, because
 * processStart and InstallProfile both build paths from i_batFileName. processStart stops while a
 * named mutex of the migration tool exists; otherwise it installs any pending profile list and
 * launches the batch from the bin directory read out of a product-info file. Failures are reported
 * through EllerenException and yield false.
 */
using System;
using System.IO;
using System.Threading;
using System.Windows.Forms;

using NorreRa.EllerenExcept;
using NorreRa.Localize;
using NorreRa.RegFile;
using NorreRa.Initialize;
using NorreRa.ComConst;

namespace TelriVik.Launcher
{
	/// <summary>
	/// アプリケーション管理プロセス(Appcontroller.exe)からRIPを起動するクラス。
	/// </summary>
	internal class AppProfileManagerExe : AppRIPExe
	{
		/// <summary>
		/// AppRIPExeコンストラクタ。
		/// </summary>
		/// <remarks>
		/// AppContextの初期化を行う。
		/// </remarks>
		public AppProfileManagerExe()
		{
			i_className = "AppProfileManagerExe";
		}

		/// <summary>
		/// アプリケーション初期化処理。
		/// </summary>
		/// <returns>true:起動成功 false:起動失敗</returns>
		public override bool initializeApp()
		{
			bool							result = false;

			EllerenException mioe = new EllerenException(i_className + "(processStart)");
			try
			{
				//起動バッチファイル名の作成
				splitFileName(InitData.Instance.ArgBat, out i_batFileName, out i_batArg);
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
            int                           ret = 0;
 			string		          binpath = null;
			RegFileAccess		  regAcc = null;

			EllerenException                 mioe = new EllerenException(i_className + "(processStart)");
			try
			{

				//マイグレーションツールの起動確認
				if(!CheckMigrationTool())
				{
					//エラーダイアローグ表示
					mioe.SetParameter(EllerenException.OUT_MODE_ERROUT, "Error : MigrationTool Startting");	
					// The migration tool counts as running when its mutex exists. The user sees
					// the localized WCOM:011 message, and the throw is caught below, so nothing is
					// launched and false is returned.
					string msg = ((AbStrLocalizer)PropLocalize.propMessage).getString("WCOM:011");
					MessageBox.Show(String.Format(msg));
					throw mioe;
				}

				//プロファイルのデータ移行を行う（共通の処理を行う）
				InstallProfile();

				// UTF-8 without a byte order mark is used to read the single line that holds the
				// bin directory.
				System.Text.Encoding encoding = new System.Text.UTF8Encoding(false);

				regAcc = new RegFileAccess();
				regAcc.Read1Line(InitData.Instance.ProductsInfoDirPath + "\\" + AbComConst.REG_KEY_BINDIR, encoding, out binpath);
				
				//プロファイルマネージャを起動する(終了は待たない)
				ret = AppExecute(binpath + "\\AppProfileManager\\" + i_batFileName, i_batArg, binpath + "\\AppProfileManager", false, true);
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
		/// プロファイルのインストール処理
		/// </summary>
		protected override void InstallProfile()
		{
 			string						  instPath = null;
 			string						  path  = null;
 			string						  workdir = null;
 			string                        arg   = null;
            int                           ret   = 0;
	
			EllerenException                 mioe = new EllerenException(i_className + "(InstallProfile)");
			try
			{
            	mioe.NtLogOut(NtComConst.NT_LOG_LV_STRT , "Start--->");

				//インストールリストの存在を確認（インストールリストのPath）
				instPath = ActionInfoLauncher.Instance.ZenravikClientPath + 
						   AbComConst.DOWNLOAD_FOLDER_PROFILE + "\\" + AbComConst.PROFILE_INSTALL_LIST;
			
				// The install batch runs, and the list is moved away, only when the install list
				// file exists; otherwise the method only logs.
				if(File.Exists(instPath))
				{
					//RIPLINKBAT
					path = ActionInfoLauncher.Instance.RipPath + "\\Bin\\AppProfileManager\\" + i_batFileName;

					//RIPLINKBAT起動ディレクトリ
					workdir = ActionInfoLauncher.Instance.RipPath + "\\Bin\\AppProfileManager\\";

					//引数の生成
					arg = String.Format(ActionInfoLauncher.ARG_PF_INST_LIST, instPath);
					// The hide and all switches come first, followed by the install-list path
					// formatted into ARG_PF_INST_LIST.
					arg = ActionInfoLauncher.ARG_HIDE + ActionInfoLauncher.ARG_ALL + arg;
			
					//プロファイルインストールプログラムを起動
					ret = AppExecute(path, arg, workdir, true, true);
					
					//リストファイルをバックアップフォルダに移動
					MoveProfiletoBackupDir();
				}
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
		}
		
		/// <summary>
		/// マイグレーションツール起動確認
		/// </summary>
		/// <returns>true:起動なし false:起動あり</returns>
		protected bool CheckMigrationTool()
		{
			bool ret = false;
			try
			{
				// OpenExisting throws WaitHandleCannotBeOpenedException when no mutex of this name
				// exists, and that is the only path that sets ret to true. Any other exception
				// from it propagates to the caller.
				Mutex.OpenExisting("hRasterLink7MigrationTool");
			}
			catch(WaitHandleCannotBeOpenedException)
			{
				ret = true;
			}
			return ret;

		}
	}
}

/*
 * Prepares and starts the RIP batch, first handling license activation and any pending program
 * update. initializeApp splits InitData.ArgBat into the batch name and arguments, loads three
 * resource property sets and stores the license state in ActionInfoLauncher.CheckLicense;
 * processStart reads that state, so initializeApp must run first. processStart runs license
 * activation if needed, then either applies a downloaded update through AppProgramUp, or installs
 * profiles and launches the batch with arguments that depend on mode, license and user rights.
 * checkDLProgram and unCompress find and unpack update archives into a temp folder, and
 * splitFileName separates a -f: file token from the other arguments. Errors are shown through
 * EllerenException and turned into false.
 */
using System;
using System.IO;
using System.Text;
using System.Windows.Forms;

using NorreRa.EllerenExcept;
using NorreRa.Properties.Resource;
using NorreRa.Initialize;
using NorreRa.NtComDll;
using NorreRa.ComConst;
using NorreRa.RegFile;
using NorreRa.Code;
using NorreRa.Localize;
using NorreRa.Archive;
using NorreRa.License.Confirm;

namespace TelriVik.Launcher
{
	/// <summary>
	/// アプリケーション管理プロセス(Appcontroller.exe)からRIPを起動するクラス。
	/// </summary>
	public class AppRIPExe : AbAppExecute
	{
		/// <summary>RIPアプリケーションパス</summary>
		protected string				i_batFileName     ;
		/// <summary>RIPアプリケーションパス</summary>
		protected string				i_batArg          ;
		/// <summary>ライセンス効力確認の要求(有効=true)</summary>
		protected bool					i_licenseCheck   = true;

		/// <summary>
		/// AppRIPExeコンストラクタ。
		/// </summary>
		/// <remarks>
		/// AppContextの初期化を行う。
		/// </remarks>
		public AppRIPExe()
		{
			i_className = "AppRIPExe";
		}

		/// <summary>
		/// AppRIPExeコンストラクタ。
		/// </summary>
		/// <param name="pr_licenseCheck">ライセンス効力確認(有効=true)</param>
		public AppRIPExe(bool pr_licenseCheck)
		{
			i_className = "AppRIPExe";
			// With false, initializeApp records the license as present without asking
			// ConfirmLicense.
			i_licenseCheck    = pr_licenseCheck;
		}

		/// <summary>
		/// アプリケーション初期化処理。
		/// </summary>
		/// <returns>true:起動成功 false:起動失敗</returns>
		public override bool initializeApp()
		{
			bool							result = false;

			PropResourceIO					propRIO = new PropResourceIO();

			string                          fileName;
			string                          arg;

			EllerenException                   mioe = new EllerenException(i_className + "(initializeApp)");
			try
			{
            	mioe.NtLogOut(NtComConst.NT_LOG_LV_STRT , "Start--->");

				//起動バッチファイル名の作成
				splitFileName(InitData.Instance.ArgBat, out fileName, out arg);
				// i_batFileName is null when ArgBat has no -f: token, and i_batArg is null when
				// ArgBat has no other token.
				i_batFileName = fileName;
				i_batArg = arg;

				//プロパティファイルの読み込み
				if(!propRIO.SetupPropCopyCat())
				{
					//エラーダイアローグの表示(プロパティファイル読み込みエラー)
					mioe.SetParameter(EllerenException.OUT_MODE_ERROUT, "Initialzie Error :Cannot read the resource infomation.(1)");
					// Each property load that fails throws, so the later loads are skipped and the
					// method returns false.
					throw mioe;
				}

				//プロパティファイルの読み込み
				if(!propRIO.SetupPropRipPrn(InitData.Instance.RegRLP))
				{
					//エラーダイアローグの表示(プロパティファイル読み込みエラー)
					mioe.SetParameter(EllerenException.OUT_MODE_ERROUT, "Initialize Error :Cannot read the resource infomation.(2)");
					throw mioe;
				}

				//プロパティファイルの読み込み
				if(!propRIO.SetupPropRipCut(InitData.Instance.RegRLP))
				{
					//エラーダイアローグの表示(プロパティファイル読み込みエラー)
					mioe.SetParameter(EllerenException.OUT_MODE_ERROUT, "Initialize Error :Cannot read the resource infomation.(3)");
					throw mioe;
				}


				ConfirmLicense	lincCtrl = new ConfirmLicense();
				// processStart reads CheckLicense to decide whether license activation must run.
				if(i_licenseCheck)
				{
					//ライセンスチェックを行う
					ActionInfoLauncher.Instance.CheckLicense = lincCtrl.IsLicense();
				}
				else
				{
					//ライセンスチェックを行わない
					ActionInfoLauncher.Instance.CheckLicense = true;
				}
				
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
 			string						  path ;
 			string                        arg  ;
 			string                        workdir = null;
            int                           ret = 0;

			//アプリケーション管理プロセス用
			AbAppExecute                  actExec     = null;
			//プログラムアップデータ用
			AppProgramUp                  actPgUp     = null;
			//通知ウィンドウ用
			AppNotifyExe                  actNotify   = null;
			//対角線カット情報ファイル操作用
			RegFileAccess                 regAcc      = null;
			//OSバージョン対応
			OperatingSystem           os = null;

			ConfirmLicense                  confirmLinc = null;
			string                          serialKey   = null;
			string                          arg_GDI_D   = null;

            EllerenException                 mioe = new EllerenException(i_className + "(processStart)");
			try
			{
            	mioe.NtLogOut(NtComConst.NT_LOG_LV_STRT , "Start--->");

				//OSバージョンを取得する
				os = Environment.OSVersion;

				//ライセンスチェックを行う
				if(!ActionInfoLauncher.Instance.CheckLicense)
				{
					//ライセンスが存在しない場合ライセンス認証実行
					actExec = new AppLicenseExe();
					// A failed activation stops the whole start. After a successful one, the three
					// property sets are loaded again, just as initializeApp does.
					if(!actExec.processStart())
					{
						//エラーダイアローグ表示
						mioe.SetParameter(EllerenException.OUT_MODE_ERROUT, "Error : License.");	
						throw mioe;
					}

					//プロパティファイルの読み込み
					PropResourceIO     propRIO = new PropResourceIO();
					if(!propRIO.SetupPropCopyCat())
					{
						//エラーダイアローグの表示(プロパティファイル読み込みエラー)
						mioe.SetParameter(EllerenException.OUT_MODE_ERROUT, "Initialzie Error :Cannot read the resource infomation.(1)");
						throw mioe;
					}

					//プロパティファイルの読み込み
					if(!propRIO.SetupPropRipPrn(InitData.Instance.RegRLP))
					{
						//エラーダイアローグの表示(プロパティファイル読み込みエラー)
						mioe.SetParameter(EllerenException.OUT_MODE_ERROUT, "Initialzie Error :Cannot read the resource infomation.(2)");
						throw mioe;
					}

					//プロパティファイルの読み込み
					if(!propRIO.SetupPropRipCut(InitData.Instance.RegRLP))
					{
						//エラーダイアローグの表示(プロパティファイル読み込みエラー)
						mioe.SetParameter(EllerenException.OUT_MODE_ERROUT, "Initialzie Error :Cannot read the resource infomation.(3)");
						throw mioe;
					}
				}

				//プログラム更新のDLチェック
				if(checkDLProgram())
				{
					//プログラムアップ実行
					actPgUp = new AppProgramUp();
					// When an update archive was unpacked, the RIP is not launched and ret stays
					// 0. AppProgramUp must initialize before its processStart, which passes the
					// backup path that initializeApp records.
					if(!actPgUp.initializeApp())
					{
						//エラーダイアローグ表示
						mioe.SetParameter(EllerenException.OUT_MODE_ERROUT, "Error : Update to program.");	
						throw mioe;
					}
					if(!actPgUp.processStart())
					{
						//エラーダイアローグ表示
						mioe.SetParameter(EllerenException.OUT_MODE_ERROUT, "Error : Update to program.");	
						throw mioe;
					}
				}
				else
				{
					//DLプログラムが無いので起動処理を続ける
					//通知ウィンドウプログラムの起動処理を行う
					InstallProfile();

					// i_batFileName comes from initializeApp; when it is null the path ends at the
					// Bin folder.
					path = ActionInfoLauncher.Instance.RipPath + "\\Bin\\" + i_batFileName;
					workdir = ActionInfoLauncher.Instance.RipPath + "\\Bin\\";
				
					string		rlarg = null;
					_GetRlArg(ref rlarg);
		
					// A null i_batArg concatenates as empty, so the string then starts with a
					// single space, followed by the registry argument, the -k: key and a trailing
					// space.
					arg = i_batArg + " " + String.Format(ActionInfoLauncher.ARG_REG_RIP, InitData.Instance.ArgRegRLP) + rlarg + " ";

					regAcc = new RegFileAccess();

					//RIPを起動する場合
					if (InitData.Instance.ModeElleren == AbComConst.MODE_RIPEXE)
					{
						//通知ダイアログを起動する
						actNotify = new AppNotifyExe();
						// The notification module is started with its default wait flag before the
						// RIP, and if it fails the RIP is not launched.
						if (!actNotify.processStart())
						{
							//エラーダイアローグ表示
							mioe.SetParameter(EllerenException.OUT_MODE_ERROUT, "Error : Notify.");	
							throw mioe;
						}
						// The serial key is added only when the license is valid and
						// CodeCtrl.CodeString reports success; otherwise the RIP starts without
						// it.
						confirmLinc = new ConfirmLicense();
						//ライセンスが有効な場合
						if (confirmLinc.IsLicense())
						{
							//暗号化されたシリアルキーを取得
							serialKey = ((AbPropResouece)PropResource.propCopyCat).propSerialKey;
							//シリアルキーを復号する
							if (CodeCtrl.CodeString(false, AbComConst.CODE_FLG3_PARAM, serialKey, out arg_GDI_D))
							{
								//復号化されたシリアルキーをRIPBATの引数に設定
								arg += String.Format(ActionInfoLauncher.ARG_SERIALKEY, arg_GDI_D);
							}
						}
						//WindowsXPの場合
						if (os.Version.Major == 5 && os.Version.Minor == 1)
						{
							// OS version 5.1 (Windows XP) always gets the admin group argument; on
							// other versions RegFileAccess.IsAdmin decides between admin and
							// users.
							arg += String.Format(ActionInfoLauncher.ARG_AUTH_RLP, AbComConst.RLP_ARG_G_ADMIN);
						}
						//管理者権限の場合
						else if (regAcc.IsAdmin())
						{
							arg += String.Format(ActionInfoLauncher.ARG_AUTH_RLP, AbComConst.RLP_ARG_G_ADMIN);	
						}
						//その他の場合
						else
						{
							arg += String.Format(ActionInfoLauncher.ARG_AUTH_RLP, AbComConst.RLP_ARG_G_USERS);
						}
					}
					//プロファイルマネージャを起動する場合
					else if (InitData.Instance.ModeElleren == AbComConst.MODE_PRINTERMANAGER)
					{
						// Printer manager mode always gets the admin group and any other mode gets
						// users. Neither mode starts the notification module or adds a serial key.
						arg += String.Format(ActionInfoLauncher.ARG_AUTH_RLP, AbComConst.RLP_ARG_G_ADMIN);
					}
					//その他の場合
					else
					{
						arg += String.Format(ActionInfoLauncher.ARG_AUTH_RLP, AbComConst.RLP_ARG_G_USERS);
					}

					// The RIP batch is launched with the Bin folder as working directory and the
					// wait flag false.
					ret = AppExecute(path, arg, workdir, false, true);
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
				//プロセス変数はリ利用のため、ここで終了処理を実行する
				if(actPgUp != null)
				{
					// processFinish runs whenever the update branch created actPgUp, even when its
					// initializeApp or processStart failed, and it removes the downloaded archive.
					actPgUp.processFinish();
				}
				//現在のプロセスは終了される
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
		/// ファイルパスを分割する
		/// </summary>
		/// <param name="pr_src">ファイルパス</param>
		/// <param name="pr_fileName">分割又は置換後のファイルパス</param>
		/// <param name="pr_arg">引数文字列</param>
		/// <returns>true:成功 false:失敗(システムエラー)</returns>
		protected bool splitFileName(string pr_src, out string pr_fileName, out string pr_arg)
		{
			bool			result = false;

			int				  i = 0;

			string[]	  splitRet1, splitRet2, splitRet3;
			string[]	  divChr = new string[] {" "}; // 半角スペース
			string[]	  divChr2 = new string[] {":"}; // ":"

			string            outFileName = null;
			string            outArg = null;

			EllerenException     mioe = new EllerenException(i_className + "(splitFileName)");
			try
			{
            	mioe.NtLogOut(NtComConst.NT_LOG_LV_STRT , "Start--->");

				// Worked example: "-f:run.bat x y" splits on spaces into three tokens.
				// "-f:run.bat" is split at its first colon, giving the file name "run.bat", while
				// "x" and "y" are kept in splitRet2.
				splitRet1 = pr_src.Split(divChr, StringSplitOptions.None);
				splitRet2 = new string[splitRet1.Length];
				for(int j = 0; j < splitRet1.Length; j++)
				{
					// Limiting the split to two parts keeps later colons, so "-f:C:\r.bat" gives
					// "C:\r.bat". A bare "-f" has no second part, so indexing it throws and the
					// generic catch returns false.
					splitRet3 = splitRet1[j].Split(divChr2, 2, StringSplitOptions.None);
					if(splitRet3[0] == "-f")
					{
						// If several -f: tokens appear, the last one wins.
						outFileName = splitRet3[1];
					}
					else
					{
						splitRet2[i] = splitRet1[j];
						i++;
					}
				}

				if(i > 0)
				{
					// splitRet2 keeps the full token count, with null slots after the kept tokens,
					// and Join writes those slots as empty. The example therefore yields "x y "
					// with one trailing space. When no token is kept, pr_arg stays null.
					outArg = String.Join(" ", splitRet2);
				}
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
				// The out parameters are set in finally, so they hold whatever was found even when
				// an exception is caught.
				pr_fileName = outFileName;
				pr_arg = outArg;

				mioe.NtLogOut(NtComConst.NT_LOG_LV_STRT , "End <---");
			}

			return result;
		}
		
		/// <summary>
		/// プログラム更新の有無をチェックする。
		/// </summary>
		/// <returns>true:あり false:なし</returns>
		protected bool checkDLProgram()
		{
			bool	  result = false;

			string	  pgFolder;
			string	  pgSearchPtn;

			string	  destFileName;
			string	  bkDayDir;
			string	  destBkFileName;

			EllerenException mioe = new EllerenException(i_className + "(checkDLProgram)");
			try
			{
            	mioe.NtLogOut(NtComConst.NT_LOG_LV_STRT , "Start--->");

				//プログラムのフォルダを作成
				pgFolder = ActionInfoLauncher.Instance.ZenravikClientPath + AbComConst.DOWNLOAD_FOLDER_PROGRAM;
				//プログラムの検索パターン
				pgSearchPtn = "*" + AbComConst.UPDATE_FILE_NAME_EXTENSION;

				//プログラムが格納されているフォルダが存在するかどうか検索する
				if(Directory.Exists(pgFolder))
				{
					//プログラムファイルを検索する
					string[] pgList = Directory.GetFiles(pgFolder, pgSearchPtn, SearchOption.TopDirectoryOnly);
					// The files are sorted by name so that archives are tried in a stable order.
					Array.Sort(pgList);
					if(pgList.Length > 0)
					{
						//ライセンスが存在するかどうか 
						ConfirmLicense lincConfirm = new ConfirmLicense();
						if (!lincConfirm.IsLicense())
						{
							// Without a license no archive is touched. LCID 1041 (Japanese) gets
							// the Japanese message and any other culture the English one, and
							// false is returned after the finally block logs.
							if(System.Globalization.CultureInfo.CurrentCulture.LCID == 1041)
							{
								System.Windows.Forms.MessageBox.Show("更新を適用するにはライセンス認証を行ってください");
							}
							else
							{
								System.Windows.Forms.MessageBox.Show("Please activate to apply the update. ");
							}
							result = false;
                            return result;            
						}

						//複数存在する場合に対応するためのループ
						for(int i = 0; i < pgList.Length; i++)
						{
							//プログラムを解凍するｍ
							if (unCompress(pgList[i]))
							{
								//解凍が正常に行われた場合
								result = true;
								// The first archive that unpacks ends the search, leaving later
								// ones in place. For example, with a, b and c, if a fails and b
								// succeeds, a is moved to the backup folder, b becomes
								// DLProgramPath and c stays.
								break;
							}
							else
							{
								//解凍に失敗した場合

								//ファイル名を取得
								destFileName = System.IO.Path.GetFileName(pgList[i]);
					
								//日付の付いた格納先のフォルダを作成する
								bkDayDir = ActionInfoLauncher.Instance.ZenravikClientPath + AbComConst.BACKUP_PROGRAM_FOLDER + "\\" + DateTime.Now.ToString(ActionInfoLauncher.dtFormat);
								Directory.CreateDirectory(bkDayDir);
						
								//ファイル名を格納先のフォルダ付きパスに変更する
								destBkFileName = bkDayDir + "\\" + destFileName;
						
								//解凍失敗ファイルを退避する
								File.Copy(pgList[i], destBkFileName);
								// A failed archive is copied to the dated backup folder and then
								// deleted, so it is not retried on the next start. File.Copy does
								// not overwrite, so an existing backup of the same name throws
								// here, and the catch ends the loop.
								File.Delete(pgList[i]);

								//メッセージの表示
								MessageBox.Show(String.Format(((AbStrLocalizer)PropLocalize.propMessage).getString("WCOM:002"), '\n', destBkFileName));
							}
						}
					}
					else
					{
						result = false;
					}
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

			return result;
		}

		/// <summary>
		/// プログラムの解凍
		/// </summary>
		/// <param name="fileName">解凍対象のファイルパス</param>
		/// <returns>true:成功 false:失敗</returns>
		private bool unCompress(string fileName)
		{
			bool				 result  = false;

			string				 tempPath;

			EllerenException        mioe = new EllerenException(i_className + "(checkCancelKey)");
			try
			{
            	mioe.NtLogOut(NtComConst.NT_LOG_LV_STRT , "Start--->");

				//一時フォルダバス作成
				tempPath = Path.GetTempPath() + AbComConst.UNZIP_TEMP_FOLDER;

				//一時フォルダのクリア
				if (Directory.Exists(tempPath))
				{
					// The temp folder is emptied first, so the recursive search in
					// AppProgramUp.processStart finds only files from this archive.
					Directory.Delete(tempPath, true);
				}

				//解凍
				if (!RLArchive.UnCompress_rlarp(fileName, tempPath))
				{
					//エラーダイアローグ表示
					string para = String.Format("Can not uncompress.[{0}{1}]", fileName, tempPath);
					mioe.SetParameter(EllerenException.OUT_MODE_ERROUT, para);	
					throw mioe;
				}

				//解凍成功時プログラムパスを設定
				ActionInfoLauncher.Instance.DLProgramPath = fileName;
				
				// DLProgramPath, set just above and only on success, is the file that AppProgramUp
				// backs up and later deletes.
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
		/// RLArg設定
		/// </summary>
		private void _GetRlArg(ref string rlarg)
		{
			//RL引数設定
			StringBuilder	RlArgKey = new StringBuilder(256);
			NtComDllCtrl.GetRlArgKey(RlArgKey);
			// GetRlArgKey fills a buffer of 256-character capacity, and the argument is the -k:
			// prefix followed by the buffer's contents.
			rlarg = "-k:" + RlArgKey;
		}
	}
}

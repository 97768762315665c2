/*
 * Reads the operating system's caption, build number, version and type from WMI in the static
 * constructor. The values are therefore filled before any PropOS member is first used, and they
 * stay fixed for the life of the process.
 */
using System;
using System.Management;
using NorreRa.EllerenExcept;
using NorreRa.ComConst;
using NorreRa.Initialize;
namespace NorreRa.OS
{
//** @Notice	各方面から参照可能のため、static修飾
//********************************************************/
public class PropOS
{

	/// <summary>
	/// 初期化処理
	/// </summary>
	static PropOS()
	{
		using (ManagementClass mClass = new ManagementClass("Win32_OperatingSystem"))
		{
			using (ManagementObjectCollection colMObj = mClass.GetInstances())
			{
				foreach (ManagementObject obj in colMObj)
				{
					// If WMI returns several instances, the values of the last one remain. An
					// exception here surfaces as TypeInitializationException on first use of
					// PropOS.
					OSCaption = obj["Caption"].ToString();
					OSBulidNumber = obj["BuildNumber"].ToString();
					OSVersion = obj["Version"].ToString();
					OSType = obj["OSType"].ToString();
					obj.Dispose();
				}
			}
		}
	}

//***********************************************
//	メソッド定義
//***********************************************

	public static string OSCaption{get;private set;}
	public static string OSBulidNumber{get;private set;}
    public static string OSVersion{get;private set;}
    public static string OSType { get; private set; }
}
}

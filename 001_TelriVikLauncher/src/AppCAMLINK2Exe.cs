/*
 * Launches Camlink2.exe from RipPath without waiting for it to exit. initializeApp stores the
 * license state in ActionInfoLauncher.Instance.CheckLicense, and processStart reads it, so
 * initializeApp has to run first. When no license is found, processStart runs the
 * user-registration license flow and loads three resource sets before launching. The command line
 * starts with a "-e:" value that createArg builds from the current UTC time, raising each time
 * part to a power modulo a modulus decoded from stored strings; ModeAdvance follows it.
 * processStart returns true only when AppExecute's result equals AppExecRC.EXEC_END_SUCC.
 */
using System;
using System.Windows.Forms;

using NorreRa;
using NorreRa.ComConst;
using NorreRa.ComVar;
using NorreRa.Dlg;
using NorreRa.Code;
using NorreRa.FileCtrl;
using NorreRa.Initialize;
using NorreRa.EllerenExcept;
using NorreRa.License.Confirm;
using NorreRa.NtComDll;

namespace TelriVik.Launcher
{
    /// <summary>
    /// Executing CAMLINK2 process.
    /// </summary>
    class AppCAMLINK2Exe: AbAppExecute
    {

        #region field type
        /// <summary>
        /// Nothing in this class changes it, so initializeApp always asks ConfirmLicense; with
        /// false, the license would be marked present without a check.
        /// </summary>
        private bool i_licenseCheck = true;
        #endregion
        #region constructor

        public AppCAMLINK2Exe()
        {
            i_className = "AppCAMLINK2Exe";
        }
        #endregion
        #region public method 

        public override bool initializeApp()
        {
            // Becomes true only after the license state is stored; if the check throws, false is
            // returned and CheckLicense keeps its earlier value.
            bool iRet = false;

            EllerenException ellerenExc = new EllerenException(i_className + "(initializeApp)");
            try
            {
                ellerenExc.NtLogOut(NtComDllCtrl.NT_COM_LOG_DEBUG_MIDDLE, "Start--->");

                //license check
                ConfirmLicense confirmLicense = new ConfirmLicense();

                if (i_licenseCheck)
                {
                    ActionInfoLauncher.Instance.CheckLicense = confirmLicense.IsLicense();
                }
                else
                {
                    ActionInfoLauncher.Instance.CheckLicense = true;
                }

                iRet = true;

            }
            catch (EllerenException ex2)
            {
                ex2.NtOutwithMode();
            }
            catch (Exception sy)
            {
                ellerenExc.SetParameter(sy.Message);
                ellerenExc.NtErrOutWithDialog();
            }
            finally
            {
                ellerenExc.NtLogOut(NtComDllCtrl.NT_COM_LOG_DEBUG_MIDDLE, "End <---");
            }

            return iRet;
        }


        public override bool processStart()
        {
            int iRet = 0;
            EllerenException mex = new EllerenException(i_className + "(processStart)");
            try
            {
                mex.NtLogOut(NtComDllCtrl.NT_COM_LOG_DEBUG_MIDDLE, "Start--->");
                // Depends on initializeApp having set CheckLicense beforehand.
                if (!ActionInfoLauncher.Instance.CheckLicense)
                {
                    AbAppExecute appLicense = new AppUserRegistLicenseExe();
                    // If registration fails, the throw skips the launch, iRet stays 0 and
                    // processStart returns false.
                    if (!appLicense.processStart())
                    {
                        mex.SetParameter(EllerenException.OUT_MODE_ERROUT, "Error : License.");
                        throw mex;
                    }

                    // Each of the three resource loads aborts the launch on failure; the message's
                    // number, (1) to (3), tells which load failed.
                    NorreRa.Properties.Resource.PropResourceIO propClass = new NorreRa.Properties.Resource.PropResourceIO();
                    if (!propClass.SetupPropCopyCat(InitData.Instance.ModeElleren))
                    {
                        mex.SetParameter(EllerenException.OUT_MODE_ERROUT, "Initialzie Error :Cannot read the resource infomation.(1)");
                        throw mex;
                    }
                    if (!propClass.SetupPropRipPrn(InitData.Instance.RegRLP))
                    {
                        mex.SetParameter(EllerenException.OUT_MODE_ERROUT, "Initialzie Error :Cannot read the resource infomation.(2)");
                        throw mex;
                    }
                    if (!propClass.SetupPropRipCut(InitData.Instance.RegRLP))
                    {
                        mex.SetParameter(EllerenException.OUT_MODE_ERROUT, "Initialzie Error :Cannot read the resource infomation.(3)");
                        throw mex;
                    }
                }

                //Executing CAMLINK2
                string exeApp = ActionInfoLauncher.Instance.RipPath + "\\Camlink2.exe";
                string dir = ActionInfoLauncher.Instance.RipPath;
                // Produces an argument of the form "-e:a,b,c,d,e,f,g" followed by a space and
                // ModeAdvance.
                string arg = createArg() + " " + InitData.Instance.ModeAdvance;

                iRet = AppExecute(exeApp, arg, dir, false, true);
            }
            catch (EllerenException ex2)
            {
                ex2.NtOutwithMode();
            }
            catch (Exception ex)
            {
                mex.SetParameter(ex.Message);
                mex.NtErrOutWithDialog();
            }
            finally
            {
                mex.NtLogOut(NtComDllCtrl.NT_COM_LOG_DEBUG_MIDDLE, "End <---");
            }
            // A caught exception leaves iRet at 0, so this comparison turns every error path into
            // false.
            if (iRet != (int)AppExecRC.EXEC_END_SUCC)
            {
                return false;
            }
            return true;
        }
        #endregion
        #region private method
        private string createArg()
        {
            EllerenException mex = new EllerenException(i_className + "(processStart)");
            // Stays empty if decoding, parsing or formatting throws; the argument is then just " "
            // plus ModeAdvance, and Camlink2 is still launched.
            string rtn = "";
            try
            {
                mex.NtLogOut(NtComDllCtrl.NT_COM_LOG_DEBUG_MIDDLE, "Start--->");

                string v1 = "ExzuP4H09nhjTMYx+5H2zA==";
                string v2 = "dfVqvujtMDaiV92UMlxyiQ==";
                string v3 = "ZPVqHF9R13eoM5qpCwC9Sw==";

                string s1 = "";
                string s2 = "";
                string s3 = "";

                // The stored strings are decoded with CODE_FLG3_PARAM and parsed as integers;
                // decoded text that is not numeric makes Convert.ToInt32 throw, which is caught
                // below.
                CodeCtrl.CodeString(false, AbComConst.CODE_FLG3_PARAM, v1, out s1);
                CodeCtrl.CodeString(false, AbComConst.CODE_FLG3_PARAM, v2, out s2);
                CodeCtrl.CodeString(false, AbComConst.CODE_FLG3_PARAM, v3, out s3);

                int mod = Convert.ToInt32(s1);
                int n = Convert.ToInt32(s2);
                int start = Convert.ToInt32(s3);

                // UTC keeps the value independent of the machine's time zone.
                DateTime dtUtc = DateTime.UtcNow;

                int year = dtUtc.Year;
                int month = dtUtc.Month;
                int day = dtUtc.Day;
                int hour = dtUtc.Hour;
                int minute = dtUtc.Minute;
                int second = dtUtc.Second;

                // Pads the year to four digits and splits it into its first and last two digits,
                // so a year abcd gives ab and cd, each encoded on its own.
                string year4 = String.Format("{0:0000}", year);

                int year4_h = Convert.ToInt32(year4.Substring(0, 2));
                int year4_l = Convert.ToInt32(year4.Substring(2, 2));


                // Each time part p becomes p to the power n, modulo mod.
                int year_h = this.Mod(year4_h, n, mod);
                int year_l = this.Mod(year4_l, n, mod);
                int month_val = this.Mod(month, n, mod);
                int day_val = this.Mod(day, n, mod);
                int hour_val = this.Mod(hour, n, mod);
                int minute_val = this.Mod(minute, n, mod);
                int second_val = this.Mod(second, n, mod);

                rtn = string.Format("-e:{0},{1},{2},{3},{4},{5},{6}",
                    year_h , year_l , month_val , day_val ,
                    hour_val, minute_val, second_val );

            }
            catch (EllerenException ex2)
            {
                ex2.NtOutwithMode();
            }
            catch (Exception ex)
            {
                mex.SetParameter(ex.Message);
                mex.NtErrOutWithDialog();
            }
            finally
            {
                mex.NtLogOut(NtComDllCtrl.NT_COM_LOG_DEBUG_MIDDLE, "End <---");
            }
            return rtn;
        }

        /// <summary>
        /// Computes N to the power P modulo M by P multiplications, reducing after each one so the
        /// product stays small. Example: Mod(3, 4, 5) gives 3, 9%5=4, 12%5=2, 6%5=1, so it returns
        /// 1, and 3^4=81 is indeed 1 mod 5. P of 0 or less returns 1.
        /// </summary>
        private int Mod(int N, int P, int M)
        {
            ulong iCenter = 1;

            for (int indx = 0; indx < P; indx++)
            {
                iCenter = iCenter * ((ulong)N);
                iCenter = iCenter % ((ulong)M);
            }
            // The result is below M, so it fits in an int whenever M is a positive int.
            return (int)iCenter;
        }
        #endregion

    }

}

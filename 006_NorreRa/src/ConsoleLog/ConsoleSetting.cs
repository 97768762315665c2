/*
 * Redirects Console output to a per-application log file in the folder of the executing assembly's
 * first module. SetLogFile returns true once the redirect is in place and false if any step
 * throws.
 */
namespace NorreRa.ConsoleLog
{
    using System;
    using System.IO;
    using System.Reflection;

    public class ConsoleSetting
    {
        /** ログファイル名 */
        private static readonly String INIT_CONSOLE_LOG = "initConsole_{0:D2}.log";


        public ConsoleSetting()
        {
        }

        public bool SetLogFile(Int32 pr_appID)
        {
            bool ret = false;
            String strPath = null;
            String strMod = null;
            String file = null;
            try
            {
                Module[] mod = System.Reflection.Assembly.GetExecutingAssembly().GetModules(false);

                Module module = mod[0];
                strPath = Path.GetDirectoryName(module.FullyQualifiedName);
                strMod = String.Format(ConsoleSetting.INIT_CONSOLE_LOG, pr_appID);

                file = String.Format("{0}\\{1}", strPath, strMod);
                StreamWriter output = new StreamWriter(file);
                output.AutoFlush = true;
                // AutoFlush sends each write to the file at once, and Synchronized serializes
                // writes made from several threads.
                TextWriter _logWriter = TextWriter.Synchronized(output);
                //
                // コンソール出力を出力ファイルに設定
                //
                Console.SetOut(_logWriter);
                ret = true;
            }
            catch (Exception e)
            {
                // Any exception comes before SetOut takes effect, so the message goes to the
                // previous console output and the method returns false.
                Console.WriteLine("Message:[" + e.Message + "]");
            }

            return ret;
        }
    }
}

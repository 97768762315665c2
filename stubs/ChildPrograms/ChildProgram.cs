// Stands in for the launcher's child programs, which can't be had here: AppWebcLicense, AppWebcProgram,
// AppWebcProfile, AppWebcNotify, AppWebcUpdate, ProfileManager, ZenravikWebInfo, the RIP, mpm3, SimplePop
// and an update package's updater. One exe, copied under each name (see ChildPrograms.csproj).
// Each run appends one line "<name> cwd=<dir> args=[a] [b] ..." to the file named by CHILD_CALLS_LOG
// (default: calls.log beside the exe) and exits with 1, the launcher's success code (AppExecRC.EXEC_END_SUCC).
// The line is written under a lock on the log, so children started at the same moment each add a whole line.
// AppWebcLicense (the licence program) always refuses: it records the call and exits with 2.
using System;
using System.IO;
using System.Text;
using System.Threading;

static class ChildProgram
{
    static int Main(string[] args)
    {
        string name = Path.GetFileNameWithoutExtension(typeof(ChildProgram).Assembly.Location);
        bool refuse = name.Equals("AppWebcLicense", StringComparison.OrdinalIgnoreCase);

        string log = Environment.GetEnvironmentVariable("CHILD_CALLS_LOG");
        if (string.IsNullOrEmpty(log))
        {
            log = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "calls.log");
        }

        string line = name + " cwd=" + Environment.CurrentDirectory + " args=";
        foreach (string a in args)
        {
            line += "[" + a + "] ";
        }
        if (refuse)
        {
            line += "=> licence refused";
            Console.Error.WriteLine("licence refused");
        }
        byte[] bytes = Encoding.UTF8.GetBytes(line.TrimEnd() + Environment.NewLine);
        using (var f = new FileStream(log, FileMode.OpenOrCreate, FileAccess.Write, FileShare.ReadWrite))
        {
            while (true)
            {
                try { f.Lock(0, long.MaxValue); break; }
                catch (IOException) { Thread.Sleep(10); }   // another child is writing its line
            }
            f.Seek(0, SeekOrigin.End);
            f.Write(bytes, 0, bytes.Length);
            f.Flush();
            f.Unlock(0, long.MaxValue);
        }

        return refuse ? 2 : 1;
    }
}

// Stand-in for the Windows Script Host shell object (COM ProgID "WScript.Shell"), so that
// CreateObject("WScript.Shell").SpecialFolders("MyDocuments") works without COM.
// Written from the callers in 003_DataBase and 004_MigrationTool. Under Mono, CreateObject looks
// for a class with this ProgId in the calling assembly and in every *.dll / *.exe in the program's
// folder, so this assembly only has to sit beside the program (a project reference copies it there).
using System;
using System.Runtime.InteropServices;

namespace WScriptShell
{
    [ProgId("WScript.Shell")]
    public class WshShell
    {
        /// <summary>
        /// Path of a special folder by its name ("MyDocuments", "Desktop", ... as in
        /// Environment.SpecialFolder); "" for a name that is not one.
        /// </summary>
        public string SpecialFolders(string name)
        {
            Environment.SpecialFolder folder;
            if (Enum.TryParse(name, true, out folder) && Enum.IsDefined(typeof(Environment.SpecialFolder), folder))
                return Environment.GetFolderPath(folder);
            return "";
        }
    }
}

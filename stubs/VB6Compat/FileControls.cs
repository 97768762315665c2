// Stand-in for the Visual Basic 6 compatibility library (Microsoft.VisualBasic.Compatibility.VB6):
// the file-system list controls FileListBox, DirListBox and DriveListBox used by the file pickers.
// Written from the members the forms call; they list the real drives, folders and files.
using System;
using System.Collections.Generic;
using System.IO;
using System.Text.RegularExpressions;
using System.Windows.Forms;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    internal static class FsNames
    {
        /// <summary>Full path of a folder, with backslashes read as separators where '/' is the separator.</summary>
        public static string Normalize(string path)
        {
            if (path == null) path = "";
            if (Path.DirectorySeparatorChar == '/') path = path.Replace('\\', '/');
            string full = Path.GetFullPath(path);
            string root = Path.GetPathRoot(full);
            if (full.Length > root.Length) full = full.TrimEnd(Path.DirectorySeparatorChar);
            return full;
        }

        public static bool Listed(FileSystemInfo info)
        {
            return (info.Attributes & (FileAttributes.Hidden | FileAttributes.System)) == 0;
        }

        public static int Compare(string a, string b)
        {
            return string.Compare(a, b, StringComparison.OrdinalIgnoreCase);
        }
    }

    /// <summary>List of the files in Path that match Pattern (";"-separated wildcards, case-insensitive).</summary>
    public class FileListBox : ListBox
    {
        private string path = FsNames.Normalize(Directory.GetCurrentDirectory());
        private string pattern = "*.*";

        public FileListBox()
        {
            Fill();
        }

        public string Path
        {
            get { return path; }
            set
            {
                string full = FsNames.Normalize(value);
                if (!Directory.Exists(full)) throw new DirectoryNotFoundException("Path not found: " + value);
                path = full;
                // No PathChange event is raised here, unlike the library's FileListBox.
                Fill();
            }
        }

        public string Pattern
        {
            get { return pattern; }
            set
            {
                pattern = string.IsNullOrEmpty(value) ? "*.*" : value;
                // No PatternChange event is raised here, unlike the library's FileListBox.
                Fill();
            }
        }

        /// <summary>Name of the selected file, or "" when none is selected.</summary>
        public string FileName
        {
            get { return SelectedIndex < 0 ? "" : Items[SelectedIndex].ToString(); }
        }

        private Regex PatternRegex()
        {
            var parts = new List<string>();
            foreach (string p in pattern.Split(';'))
            {
                string t = p.Trim();
                if (t.Length == 0) continue;
                if (t == "*.*") t = "*";
                parts.Add(Regex.Escape(t).Replace(@"\*", ".*").Replace(@"\?", "."));
            }
            return new Regex("^(" + string.Join("|", parts) + ")$", RegexOptions.IgnoreCase);
        }

        private void Fill()
        {
            var names = new List<string>();
            try
            {
                Regex match = PatternRegex();
                // Hidden and system files are always left out here. The library's FileListBox has
                // Hidden, System, ReadOnly, Archive and Normal properties that choose which files
                // are listed.
                foreach (FileInfo f in new DirectoryInfo(path).GetFiles())
                    if (FsNames.Listed(f) && match.IsMatch(f.Name)) names.Add(f.Name);
            }
            catch (UnauthorizedAccessException)
            {
            }
            catch (IOException)
            {
            }
            names.Sort(FsNames.Compare);
            BeginUpdate();
            Items.Clear();
            Items.AddRange(names.ToArray());
            EndUpdate();
        }
    }

    /// <summary>
    /// Folder tree list: the folders from the root down to Path, then the subfolders of Path.
    /// DirList(-1) is Path itself, -2 its parent and so on; 0 .. n-1 are its subfolders.
    /// A double-click opens the clicked folder and raises Change.
    /// </summary>
    public class DirListBox : ListBox
    {
        private string path;
        private string[] chain = new string[0];
        private string[] subdirs = new string[0];

        public event EventHandler Change;

        public DirListBox()
        {
            SetPath(FsNames.Normalize(Directory.GetCurrentDirectory()));
        }

        public string Path
        {
            get { return path; }
            set
            {
                string full = FsNames.Normalize(value);
                if (!Directory.Exists(full)) throw new DirectoryNotFoundException("Path not found: " + value);
                if (string.Equals(full, path, StringComparison.Ordinal)) return;
                SetPath(full);
                Change?.Invoke(this, EventArgs.Empty);
            }
        }

        public string DirList(int index)
        {
            if (index < 0)
            {
                int i = chain.Length + index;
                return i >= 0 ? chain[i] : "";
            }
            return index < subdirs.Length ? subdirs[index] : "";
        }

        public int DirListIndex
        {
            get { return SelectedIndex < 0 ? -1 : SelectedIndex - chain.Length; }
            set { SelectedIndex = value + chain.Length; }
        }

        protected override void OnDoubleClick(EventArgs e)
        {
            base.OnDoubleClick(e);
            if (SelectedIndex >= 0 && DirListIndex != -1)
                Path = DirList(DirListIndex);
        }

        private void SetPath(string full)
        {
            var up = new List<string>();
            for (DirectoryInfo d = new DirectoryInfo(full); d != null; d = d.Parent)
                up.Add(FsNames.Normalize(d.FullName));
            up.Reverse();
            var subs = new List<string>();
            try
            {
                foreach (DirectoryInfo d in new DirectoryInfo(full).GetDirectories())
                    if (FsNames.Listed(d)) subs.Add(d.FullName);
            }
            catch (UnauthorizedAccessException)
            {
            }
            catch (IOException)
            {
            }
            subs.Sort(FsNames.Compare);

            path = full;
            chain = up.ToArray();
            subdirs = subs.ToArray();

            BeginUpdate();
            Items.Clear();
            for (int i = 0; i < chain.Length; i++)
                Items.Add(new string(' ', 2 * i) + DisplayName(chain[i]));
            foreach (string s in subdirs)
                Items.Add(new string(' ', 2 * chain.Length) + System.IO.Path.GetFileName(s));
            SelectedIndex = chain.Length - 1;
            EndUpdate();
        }

        private static string DisplayName(string dir)
        {
            string name = System.IO.Path.GetFileName(dir);
            return name.Length == 0 ? dir : name;
        }
    }

    /// <summary>
    /// Drop-down list of the drives, starting on the current directory's drive. Where the file system
    /// has a single root ("/") that root is the only entry. Setting Drive to any path selects the
    /// drive holding it.
    /// </summary>
    public class DriveListBox : ComboBox
    {
        public DriveListBox()
        {
            DropDownStyle = ComboBoxStyle.DropDownList;
            if (System.IO.Path.DirectorySeparatorChar == '/')
                Items.Add("/");
            else
                foreach (string d in Environment.GetLogicalDrives())
                    Items.Add(d.TrimEnd('\\').ToLowerInvariant());
            SelectedIndex = Items.IndexOf(RootOf(Directory.GetCurrentDirectory()));
        }

        public string Drive
        {
            get { return SelectedIndex >= 0 ? Items[SelectedIndex].ToString() : ""; }
            set
            {
                string root = RootOf(value);
                for (int i = 0; i < Items.Count; i++)
                {
                    if (string.Equals(Items[i].ToString(), root, StringComparison.OrdinalIgnoreCase))
                    {
                        SelectedIndex = i;
                        return;
                    }
                }
                throw new IOException("Device unavailable: " + value);
            }
        }

        private static string RootOf(string path)
        {
            string root = System.IO.Path.GetPathRoot(FsNames.Normalize(path));
            return System.IO.Path.DirectorySeparatorChar == '/' ? root : root.TrimEnd('\\').ToLowerInvariant();
        }
    }
}

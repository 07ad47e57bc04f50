// Stand-in for Windows' Shell32 automation library (Shell.BrowseForFolder with the Folder and
// FolderItem it gives), written from getFolder (Form5 of DalleLix and of Experimente2).
// It hands on to Windows Forms' FolderBrowserDialog; cancel gives Nothing.
// Choice the callers leave open: paths come back in Windows form, separated by '\', as the shell
// gives them and as the callers cut them (InStrRev(path, "\")); under Mono, MONO_IOMAP=all maps them.
using System;
using System.IO;
using System.Windows.Forms;

namespace Shell32
{
    public class FolderItem
    {
        public string Path { get; internal set; }
    }

    public class Folder
    {
        readonly string full;

        internal Folder(string full)
        {
            this.full = full;
        }

        public string Title
        {
            get
            {
                string name = System.IO.Path.GetFileName(full.TrimEnd(System.IO.Path.DirectorySeparatorChar));
                return name == "" ? full : name;
            }
        }

        public Folder ParentFolder
        {
            get
            {
                string trimmed = full.TrimEnd(System.IO.Path.DirectorySeparatorChar);
                return new Folder((trimmed == "" ? null : System.IO.Path.GetDirectoryName(trimmed)) ?? full);
            }
        }

        // The item named name in this folder, or Nothing where there is none.
        public FolderItem ParseName(string name)
        {
            string path = System.IO.Path.Combine(full, name);
            if (!Directory.Exists(path) && !File.Exists(path)) return null;
            return new FolderItem { Path = path.Replace(System.IO.Path.DirectorySeparatorChar, '\\') };
        }
    }

    public class Shell
    {
        // options: BIF_NONEWFOLDERBUTTON (0x200) hides the new-folder button; root: a folder path to start in.
        public Folder BrowseForFolder(int hwnd, string title, int options, object root = null)
        {
            using (var dialog = new FolderBrowserDialog())
            {
                dialog.Description = title;
                dialog.ShowNewFolderButton = (options & 0x200) == 0;
                string start = root as string;
                if (!string.IsNullOrEmpty(start) && Directory.Exists(start)) dialog.SelectedPath = start;
                Control owner = Control.FromHandle(new IntPtr(hwnd));
                DialogResult answer = owner != null ? dialog.ShowDialog(owner) : dialog.ShowDialog();
                if (answer != DialogResult.OK || string.IsNullOrEmpty(dialog.SelectedPath)) return null;
                return new Folder(dialog.SelectedPath);
            }
        }
    }

    public class ShellClass : Shell
    {
    }
}

// Stand-in (skeleton): Windows' Shell32 automation library.
namespace Shell32
{
    public class FolderItem { public string Path { get; set; } }
    public class Folder
    {
        public string Title { get; set; }
        public Folder ParentFolder { get; set; }
        public FolderItem ParseName(string name) { return null; }
    }
    public class Shell
    {
        public Folder BrowseForFolder(int hwnd, string title, int options, object root = null) { return null; }
    }
    public class ShellClass : Shell { }
}

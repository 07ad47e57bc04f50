// Stand-in (skeleton): Chilkat's zip component.
namespace ChilkatZip2Lib
{
    public class ChilkatZipEntry2 { public string FileName { get; set; } }
    public class ChilkatZip2
    {
        public int ExeNoInterface { get; set; }
        public int AutoTemp { get; set; }
        public string LastErrorText { get; set; }
        public int NumEntries { get; set; }
        public int UnlockComponent(string code) { return 0; }
        public int NewZip(string path) { return 0; }
        public int AppendOneFileOrDir(string path, int saveExtraPath) { return 0; }
        public int WriteZip() { return 0; }
        public int OpenZip(string path) { return 0; }
        public ChilkatZipEntry2 FirstMatchingEntry(string pattern) { return null; }
        public ChilkatZipEntry2 GetEntryByIndex(int index) { return null; }
        public int Unzip(string dir) { return -1; }
    }
}

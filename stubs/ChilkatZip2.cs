// Stand-in for Chilkat's zip component (ChilkatZip2Lib: ChilkatZip2, ChilkatZipEntry2), written from
// its callers zip and unzip (Form5.ShredFolderChatAndZip.vb). Unlocking it is a licence check: the
// project holds no unlock code and this stand-in accepts none, so UnlockComponent refuses every code,
// and, still locked, every other call fails as the callers expect (NewZip, AppendOneFileOrDir,
// WriteZip and OpenZip return 0, Unzip -1, no entries), with LastErrorText saying why.
namespace ChilkatZip2Lib
{
    public class ChilkatZipEntry2
    {
        public string FileName { get; set; }
    }

    public class ChilkatZip2
    {
        const string Locked = "The zip component is not unlocked: UnlockComponent must succeed before it can be used.";

        public int ExeNoInterface { get; set; }
        public int AutoTemp { get; set; }
        public string LastErrorText { get; private set; } = "";
        public int NumEntries { get { return 0; } }

        public int UnlockComponent(string code)
        {
            LastErrorText = "UnlockComponent: the unlock code was refused. This copy holds no licence for the zip component.";
            return 0;
        }

        public int NewZip(string path) { return Fail(); }
        public int AppendOneFileOrDir(string path, int saveExtraPath) { return Fail(); }
        public int WriteZip() { return Fail(); }
        public int OpenZip(string path) { return Fail(); }
        public ChilkatZipEntry2 FirstMatchingEntry(string pattern) { Fail(); return null; }
        public ChilkatZipEntry2 GetEntryByIndex(int index) { Fail(); return null; }
        public int Unzip(string dir) { Fail(); return -1; }

        int Fail()
        {
            LastErrorText = Locked;
            return 0;
        }
    }
}

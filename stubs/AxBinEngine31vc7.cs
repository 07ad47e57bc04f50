// Stand-in for the maker's older binary engine ActiveX control (BinEngine31vc7, hosted as
// AxBinEngine31vc7Lib), written from its only callers, binEnc, binDec and the file shredder of the
// older version's Form5 (Experimente2, which nothing starts).
// Choices the callers leave open: the container is Sealing (PBKDF2/SHA-256 key from the first passcs + 1
// characters of passwort, AES-256 with an HMAC-SHA256 check) with tag "DLB1" of the files' names
// (without folders), lengths and contents; a file of the same name in the target is overwritten;
// edsmode 3 overwrites the file once with random bytes. fehler: 0 done, 1 wrong key, 2 other failure.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using StandIns;
using static StandIns.Sealing;

namespace AxBinEngine31vc7Lib
{
    public class AxBinEngine31vc7 : System.Windows.Forms.Control
    {
        const string ContainerTag = "DLB1", ListEnd = "eNdOfFiLeLiSt";

        public int edsmode { get; set; }
        public string quelle { get; set; }
        public string ziel { get; set; }
        public string passwort { get; set; }
        public int rand1 { get; set; }
        public int rand2 { get; set; }
        public int passcs { get; set; }
        public string datei { get; set; }
        public int fehler { get; set; }

        // edsmode 1: encrypts the files listed in ziel into ziel; 2: decrypts quelle (rand1 = 4 only
        // names its contents in ziel\_3Nx91.txt); 3: overwrites the file ziel.
        public void AboutBox()
        {
            try
            {
                if (edsmode == 1) Pack();
                else if (edsmode == 2) Unpack();
                else if (edsmode == 3)
                {
                    Sealing.Overwrite(Clean(ziel));
                    fehler = 0;
                }
                else fehler = 2;
            }
            catch (Exception)
            {
                fehler = 2;
            }
        }

        // The list binEnc wrote: "?file?file?...?eNdOfFiLeLiSt? ?".
        void Pack()
        {
            string target = Clean(ziel);
            var files = new List<string>();
            foreach (string part in File.ReadAllText(target, Encoding.Default).Split('?'))
            {
                if (part.Trim() == ListEnd) break;
                if (part.Trim() != "") files.Add(Clean(part.Trim()));
            }
            var sources = files.Select(f => new FileInfo(f)).ToList();
            try
            {
                using (var fs = new FileStream(target, FileMode.Create, FileAccess.ReadWrite))
                    Sealing.Seal(Key(), ContainerTag, Sealing.Nonce(rand1, rand2, fehler), fs, s =>
                    {
                        var w = new BinaryWriter(s, Encoding.UTF8);
                        w.Write(sources.Count);
                        foreach (FileInfo fi in sources)
                        {
                            w.Write(fi.Name);
                            w.Write(fi.Length);
                        }
                        w.Flush();
                        foreach (FileInfo fi in sources)
                            using (var input = fi.OpenRead()) Sealing.CopyExactly(input, s, fi.Length);
                    });
            }
            catch (Exception)
            {
                File.Delete(target);
                throw;
            }
            int r1 = rand1, r2 = rand2;
            edsmode = Sealing.Advance(ref r1, ref r2);
            rand1 = r1;
            rand2 = r2;
            fehler = 0;
        }

        void Unpack()
        {
            string folder = Clean(ziel);
            using (var fs = File.OpenRead(Clean(quelle)))
            {
                bool isSealed;
                Stream p = Sealing.Open(Key(), ContainerTag, fs, out isSealed);
                if (p == null)
                {
                    fehler = isSealed ? 1 : 2;
                    return;
                }
                var r = new BinaryReader(p, Encoding.UTF8);
                var names = new List<string>();
                var lengths = new List<long>();
                for (int n = r.ReadInt32(); n > 0; n--)
                {
                    names.Add(r.ReadString());
                    lengths.Add(r.ReadInt64());
                }
                if (rand1 == 4)
                {
                    string stored = names.Count == 1 ? names[0] : "MULTIPLE FILES";
                    File.WriteAllBytes(Path.Combine(folder, "_3Nx91.txt"), Encoding.Default.GetBytes(stored + "\r\n"));
                }
                else
                {
                    Directory.CreateDirectory(folder);
                    for (int i = 0; i < names.Count; i++)
                    {
                        string path = Path.Combine(folder, names.Count == 1 ? "_3Nx92.gif" : Path.GetFileName(names[i]));
                        if (File.Exists(path)) File.SetAttributes(path, FileAttributes.Normal);
                        using (var output = new FileStream(path, FileMode.Create, FileAccess.Write))
                            Sealing.CopyExactly(p, output, lengths[i]);
                    }
                }
                fehler = 0;
            }
        }

        string Key()
        {
            string key = passwort ?? "";
            if (key.IndexOf('\0') >= 0) key = key.Substring(0, key.IndexOf('\0'));
            return passcs >= 0 && passcs + 1 < key.Length ? key.Substring(0, passcs + 1) : key;
        }
    }
}

// Stand-in for the maker's file engine ActiveX control (FTEN3, hosted as AxFTEN3Lib), written from
// its callers (binEncII, encFoldTree, decFoldTree, reisswolfNEU, shreddFolder, killer).
// It reads its helper files from the folder appPfad: SF-v618-p_a_s_s_p_h_r_a_s_e.txt (the
// passphrase's digits), SF-v618-f_i_l_e.txt and SF-v618-f_o_l_d_e_r.txt (the lists).
// Choices the callers leave open: a .shy container is Sealing (PBKDF2/SHA-256 key from the
// passphrase's digits, AES-256 with an HMAC-SHA256 check) with tag "SHY1" of: the top folder's name,
// the folder list, each file's five list fields with its real times (UTC) and attributes, then the
// files' contents. dec(0) overwrites files of the same name and sets the stored times and attributes
// itself too (where the system allows: Linux keeps no creation time). shredd overwrites a file once
// with random bytes forced to the disk before it is deleted; listed folders go once they are empty.
// retVal: 0 done, 1 wrong key or no passphrase file, 2 a file cannot be read or written, 3 no container.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using StandIns;
using static StandIns.Sealing;

namespace AxFTEN3Lib
{
    public class AxFTEN3 : System.Windows.Forms.Control
    {
        const string PassFile = "SF-v618-p_a_s_s_p_h_r_a_s_e.txt", FileList = "SF-v618-f_i_l_e.txt";
        const string FolderList = "SF-v618-f_o_l_d_e_r.txt", ListTag = "SF-v618", ListEnd = "eNd*oF*fIlE", ContainerTag = "SHY1";

        public string quellPfad { get; set; }
        public string zielPfad { get; set; }
        public string appPfad { get; set; }
        public int random1 { get; set; }
        public int random2 { get; set; }
        public int retVal { get; set; }

        // enc(0): packs the listed files and folders of the base folder (quellPfad less its last part)
        // into the container zielPfad.
        public void enc(int mode)
        {
            string target = Clean(zielPfad);
            try
            {
                string app = Clean(appPfad), key = ReadKey(app);
                if (key == null) { retVal = 1; return; }
                string top, root = BaseFolder(Clean(quellPfad));
                List<string[]> records = ReadFileList(app, out top);
                List<string> folders = ReadFolderList(app);
                var sources = records.Select(r => new FileInfo(Combine(root, r[0]))).ToList();
                using (var fs = new FileStream(target, FileMode.Create, FileAccess.ReadWrite))
                    Sealing.Seal(key, ContainerTag, Sealing.Nonce(random1, random2), fs, s =>
                    {
                        var w = new BinaryWriter(s, Encoding.UTF8);
                        w.Write(top ?? "");
                        w.Write(folders.Count);
                        foreach (string f in folders) w.Write(f);
                        w.Write(records.Count);
                        for (int i = 0; i < records.Count; i++)
                        {
                            foreach (string field in records[i]) w.Write(field);
                            FileInfo fi = sources[i];
                            w.Write(fi.CreationTimeUtc.Ticks);
                            w.Write(fi.LastAccessTimeUtc.Ticks);
                            w.Write(fi.LastWriteTimeUtc.Ticks);
                            w.Write((int)fi.Attributes);
                            w.Write(fi.Length);
                        }
                        w.Flush();
                        foreach (FileInfo fi in sources)
                            using (var input = new FileStream(fi.FullName, FileMode.Open, FileAccess.Read, FileShare.ReadWrite))
                                Sealing.CopyExactly(input, s, fi.Length);
                    });
                int r1 = random1, r2 = random2;
                Sealing.Advance(ref r1, ref r2);
                random1 = r1;
                random2 = r2;
                retVal = 0;
            }
            catch (Exception)
            {
                retVal = 2;
                try { File.Delete(target); } catch (Exception) { }
            }
        }

        // dec(1): checks the key and writes the lists of the container quellPfad into the folder
        // zielPfad. dec(0): unpacks it into the folder zielPfad and writes the lists into appPfad.
        public void dec(int mode)
        {
            retVal = 3;
            try
            {
                string app = Clean(appPfad), src = Clean(quellPfad), dest = Clean(zielPfad), key = ReadKey(app);
                if (!File.Exists(src)) return;
                using (var fs = new FileStream(src, FileMode.Open, FileAccess.Read, FileShare.Read))
                {
                    bool isSealed = false;
                    Stream p = key == null ? null : Sealing.Open(key, ContainerTag, fs, out isSealed);
                    if (p == null)
                    {
                        retVal = key == null || isSealed ? 1 : 3;
                        return;
                    }
                    retVal = 2;
                    var r = new BinaryReader(p, Encoding.UTF8);
                    string top = r.ReadString();
                    var folders = new List<string>();
                    for (int n = r.ReadInt32(); n > 0; n--) folders.Add(r.ReadString());
                    var records = new List<string[]>();
                    var stamps = new List<long[]>();
                    for (int n = r.ReadInt32(); n > 0; n--)
                    {
                        records.Add(new[] { r.ReadString(), r.ReadString(), r.ReadString(), r.ReadString(), r.ReadString() });
                        stamps.Add(new[] { r.ReadInt64(), r.ReadInt64(), r.ReadInt64(), r.ReadInt32(), r.ReadInt64() });
                    }
                    if (mode == 0)
                    {
                        if (top != "") Directory.CreateDirectory(Combine(dest, top));
                        foreach (string f in folders) Directory.CreateDirectory(Combine(dest, f));
                        for (int i = 0; i < records.Count; i++)
                        {
                            string path = Combine(dest, records[i][0]);
                            Directory.CreateDirectory(Path.GetDirectoryName(path));
                            if (File.Exists(path)) File.SetAttributes(path, FileAttributes.Normal);
                            using (var output = new FileStream(path, FileMode.Create, FileAccess.Write))
                                Sealing.CopyExactly(p, output, stamps[i][4]);
                            File.SetCreationTimeUtc(path, new DateTime(stamps[i][0], DateTimeKind.Utc));
                            File.SetLastAccessTimeUtc(path, new DateTime(stamps[i][1], DateTimeKind.Utc));
                            File.SetLastWriteTimeUtc(path, new DateTime(stamps[i][2], DateTimeKind.Utc));
                            File.SetAttributes(path, (FileAttributes)stamps[i][3]);
                        }
                    }
                    WriteLists(mode == 0 ? app : dest, top, folders, records);
                    retVal = 0;
                }
            }
            catch (Exception)
            {
            }
        }

        // random1 = 1: overwrites the one file zielPfad. random1 = 0: overwrites and deletes the
        // listed files under the folder zielPfad, then removes the listed folders.
        public void shredd()
        {
            retVal = 2;
            try
            {
                string dest = Clean(zielPfad);
                if (random1 == 1)
                {
                    Sealing.Overwrite(dest);
                    retVal = 0;
                    return;
                }
                string app = Clean(appPfad), top;
                List<string[]> records = ReadFileList(app, out top);
                List<string> folders = ReadFolderList(app);
                bool done = true;
                foreach (string[] rec in records)
                {
                    string path = Combine(dest, rec[0]);
                    try
                    {
                        if (!File.Exists(path)) continue;
                        Sealing.Overwrite(path);
                        File.Delete(path);
                    }
                    catch (Exception) { done = false; }
                }
                if (top != null) folders.Add(top);
                foreach (string f in folders.OrderByDescending(f => Clean(f).Trim(Path.DirectorySeparatorChar).Split(Path.DirectorySeparatorChar).Length))
                {
                    string path = Combine(dest, f);
                    try
                    {
                        if (Directory.Exists(path)) Directory.Delete(path);
                    }
                    catch (Exception) { done = false; }
                }
                retVal = done ? 0 : 2;
            }
            catch (Exception)
            {
                retVal = 2;
            }
        }

        static string ReadKey(string app)
        {
            string path = Path.Combine(app, PassFile);
            if (!File.Exists(path)) return null;
            string key = File.ReadAllText(path, Encoding.Default).Trim().Trim('\0');
            return key == "" ? null : key;
        }

        // The file list: five fields a file; where wFolderFileEnc put the top folder's name before
        // them, it comes back in top.
        static List<string[]> ReadFileList(string app, out string top)
        {
            List<string> lines = ReadList(Path.Combine(app, FileList));
            top = null;
            if (lines.Count % 5 == 1)
            {
                top = lines[0];
                lines.RemoveAt(0);
            }
            var records = new List<string[]>();
            for (int i = 0; i + 5 <= lines.Count; i += 5) records.Add(lines.GetRange(i, 5).ToArray());
            return records;
        }

        static List<string> ReadFolderList(string app)
        {
            string path = Path.Combine(app, FolderList);
            List<string> lines = File.Exists(path) ? ReadList(path) : new List<string>();
            if (lines.Count > 0 && lines[0] == ListTag) lines.RemoveAt(0);
            return lines;
        }

        // The fields of a list, each without its Chr(0) CR LF, up to the end marker.
        static List<string> ReadList(string path)
        {
            var fields = new List<string>();
            foreach (string line in File.ReadAllText(path, Encoding.Default).Split('\n'))
            {
                string field = line.TrimEnd('\r').TrimEnd('\0');
                if (field.Contains(ListEnd)) break;
                if (field != "") fields.Add(field);
            }
            return fields;
        }

        // The lists as the callers read them: the folder list with the top folder's name first, the
        // file list with five-field records only.
        static void WriteLists(string folder, string top, List<string> folders, List<string[]> records)
        {
            var f = new StringBuilder(ListTag + "\0\r\n");
            if (top != "") f.Append(top + "\0\r\n");
            foreach (string name in folders) f.Append(name + "\0\r\n");
            f.Append(ListEnd + "\0\r\n");
            File.WriteAllBytes(Path.Combine(folder, FolderList), Encoding.Default.GetBytes(f.ToString()));
            var l = new StringBuilder();
            foreach (string[] rec in records)
                foreach (string field in rec) l.Append(field + "\0\r\n");
            l.Append(ListEnd + "\0\r\n");
            File.WriteAllBytes(Path.Combine(folder, FileList), Encoding.Default.GetBytes(l.ToString()));
        }

        static string BaseFolder(string path)
        {
            string trimmed = path.TrimEnd(Path.DirectorySeparatorChar);
            return Path.GetDirectoryName(trimmed) ?? trimmed;
        }

        // A list name such as "\top\sub\a.txt" under the folder root.
        static string Combine(string root, string relative)
        {
            return Path.Combine(root, Clean(relative).Replace('/', Path.DirectorySeparatorChar).TrimStart(Path.DirectorySeparatorChar));
        }
    }
}

// Stand-in for the maker's text engine ActiveX control (ASCengineVC26, hosted as AxASCengineVC26Lib),
// written from its callers (encoder, decoder, entschl/verschl, print). It works on
// files: the key line is the first line of aSCdest, aSCsrc holds the text or the cipher.
// Choices the callers leave open: the cipher is Sealing (PBKDF2/SHA-256 key from the passphrase's
// digits, AES-256 with an HMAC-SHA256 check) of the text as UTF-8, tag "DLT1", written as one line of
// upper-case hex; the 13 characters before "]sI_nAc_O[" are random letters and digits; the font
// record's digits are turned back into characters with the encoder's alphabet; only the first 1024
// characters' digits of a passphrase count, as the encoder cuts it there; a wrong key or a damaged
// cipher leaves aSCdest empty (fehler 1). seed1/seed2 come back advanced, eDmode holds the new state.
using System;
using System.IO;
using System.Linq;
using System.Text;
using StandIns;
using static StandIns.Sealing;

namespace AxASCengineVC26Lib
{
    public class AxASCengineVC26 : System.Windows.Forms.Control
    {
        const string Marker = "]sI_nAc_O[", Skip = "]_s_K_i_p", ContainerTag = "DLT1";
        // The encoder's alphabet (keyAlphabet in Form5.Encoder.vb): the digits d stand for Alphabet[d].
        static readonly string Alphabet = "¿¿¿¿¿¿¿¿¿\t\n¿¿\r¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿¿ !\"#$%&'()*+,-./0123456789:;<=>?@"
            + "ABCDEFGHIJKLMNOPQRSTUVWXYZ[\\]^_`abcdefghijklmnopqrstuvwxyz{|}~\u007f€ü‚ƒä…á‡ˆ‰Š‹Œ\u008dÄ\u008f\u0090‘’“"
            + "ö•--˜ÖÜ›œ\u009džŸ¿¡¢£¤¥¦§¨©ª«¬\u00ad®¯°±²³´µ¶·¸¹º»¼½¾¿ÀÁÂÃÄÅÆÇÈÉÊËÌÍÎÏÐÑÒÓÔÕÖ×ØÙÚÛÜÝÞßà¿"
            + "âãäåæçèéêëìíîïðñòóôõö÷øùúûüýþÿ¿";
        static readonly string MarkerDigits = string.Concat(Marker.Select(c => ((int)c).ToString("000")));

        public string aSCsrc { get; set; }
        public string aSCdest { get; set; }
        public int eDmode { get; set; }
        public int fehler { get; set; }
        public int seed1 { get; set; }
        public int seed2 { get; set; }
        public int cultureInHtm6Hta6 { get; set; }

        // Runs the job that eDmode names: 1/11 encrypt, 2/22 decrypt, 33 copy aSCsrc over aSCdest.
        public void AboutBox()
        {
            try
            {
                string src = Clean(aSCsrc), dest = Clean(aSCdest);
                if (eDmode == 33)
                {
                    File.Copy(src, dest, true);
                    fehler = 0;
                }
                else if (eDmode == 1 || eDmode == 11)
                    Encrypt(src, dest, eDmode == 11);
                else if (eDmode == 2 || eDmode == 22)
                    Decrypt(src, dest);
                else
                    fehler = 2;
            }
            catch (Exception)
            {
                fehler = 2;
            }
        }

        void Encrypt(string src, string dest, bool intoSrcToo)
        {
            string line = KeyLine(dest), pass, record = null;
            int at = line.LastIndexOf(MarkerDigits, StringComparison.Ordinal);
            int rest = at < 0 ? -1 : line.Length - at - MarkerDigits.Length;
            if (rest == 150 || rest == 153)
            {
                pass = line.Substring(0, at);
                record = Characters(line.Substring(at + MarkerDigits.Length, 150));
            }
            else
                pass = WithoutMethod(line);
            string text = File.ReadAllText(src, Encoding.Default);
            string plain = record == null ? text + Skip : text + Filler(13) + Marker + record;
            byte[] nonce = Sealing.Nonce(seed1, seed2, fehler);
            byte[] sealedText = Sealing.SealBytes(Cap(pass), ContainerTag, nonce, Encoding.UTF8.GetBytes(plain));
            string hex = BitConverter.ToString(sealedText).Replace("-", "");
            Write(dest, hex);
            if (intoSrcToo) Write(src, hex);
            int s1 = seed1, s2 = seed2;
            eDmode = Sealing.Advance(ref s1, ref s2);
            seed1 = s1;
            seed2 = s2;
            fehler = 0;
        }

        void Decrypt(string src, string dest)
        {
            string pass = Cap(WithoutMethod(KeyLine(dest)));
            string hex = new string(File.ReadAllText(src, Encoding.Default).Where(c => !char.IsWhiteSpace(c)).ToArray());
            byte[] plain = null;
            if (hex.Length % 2 == 0 && hex.All(Uri.IsHexDigit))
            {
                byte[] cipher = new byte[hex.Length / 2];
                for (int i = 0; i < cipher.Length; i++) cipher[i] = Convert.ToByte(hex.Substring(2 * i, 2), 16);
                plain = Sealing.OpenBytes(pass, ContainerTag, cipher);
            }
            Write(dest, plain == null ? "" : Encoding.UTF8.GetString(plain));
            fehler = plain == null ? 1 : 0;
        }

        static string KeyLine(string path)
        {
            string all = File.ReadAllText(path, Encoding.Default);
            int nl = all.IndexOf('\n');
            return (nl < 0 ? all : all.Substring(0, nl)).Trim();
        }

        // The key line ends with the method (500, 600, 622, 700) where the caller adds one; no
        // character's three digits can read like that.
        static string WithoutMethod(string line)
        {
            string last = line.Length >= 3 ? line.Substring(line.Length - 3) : "";
            return last == "500" || last == "600" || last == "622" || last == "700" ? line.Substring(0, line.Length - 3) : line;
        }

        static string Cap(string digits)
        {
            return digits.Length > 3 * 1024 ? digits.Substring(0, 3 * 1024) : digits;
        }

        static string Characters(string digits)
        {
            var sb = new StringBuilder();
            for (int i = 0; i + 3 <= digits.Length; i += 3)
            {
                int d;
                sb.Append(int.TryParse(digits.Substring(i, 3), out d) && d < Alphabet.Length ? Alphabet[d] : '?');
            }
            return sb.ToString();
        }

        static string Filler(int count)
        {
            const string chars = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789";
            byte[] r = Sealing.Nonce(count);
            return new string(r.Take(count).Select(b => chars[b % chars.Length]).ToArray());
        }

        // Encoding.Default without a byte order mark, as the callers' own files are written.
        static void Write(string path, string text)
        {
            File.WriteAllBytes(path, Encoding.Default.GetBytes(text));
        }
    }
}

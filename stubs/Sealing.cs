// Shared helper of the stand-ins in stubs/ (no outside component of its own): seals a payload under a
// key text with .NET's own cryptography, for the text engine, the file engine and the binary engine.
// Key: PBKDF2 with SHA-256 (10000 rounds, 16-byte salt) of the key text gives an AES-256 key and an
// HMAC-SHA256 key. Layout: 4-character tag, salt (16), IV (16), HMAC (32), AES-CBC cipher of the
// payload; the HMAC covers tag, salt, IV and cipher, so a wrong key or a damaged container is found
// before anything is decrypted.
using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;

namespace StandIns
{
    internal static class Sealing
    {
        const int Rounds = 10000;
        const int HeadLength = 4 + 16 + 16 + 32;

        // 32 fresh bytes (salt and IV) from the caller's seeds and the system's random source.
        internal static byte[] Nonce(params long[] seeds)
        {
            byte[] fresh = new byte[32];
            using (var rng = RandomNumberGenerator.Create()) rng.GetBytes(fresh);
            var ms = new MemoryStream();
            var w = new BinaryWriter(ms);
            foreach (long s in seeds) w.Write(s);
            w.Write(DateTime.UtcNow.Ticks);
            w.Write(fresh);
            w.Flush();
            using (var sha = SHA256.Create()) return sha.ComputeHash(ms.ToArray());
        }

        // Advances the caller's seeds (seed1 0..524287, seed2 1..262143) and returns the new random
        // state (0..524287), in the ranges the program's rnd2 keeps them.
        internal static int Advance(ref int seed1, ref int seed2)
        {
            byte[] h = Nonce(seed1, seed2);
            seed1 = (int)(BitConverter.ToUInt32(h, 0) & 524287);
            seed2 = (int)(BitConverter.ToUInt32(h, 4) % 262143) + 1;
            return (int)(BitConverter.ToUInt32(h, 8) & 524287);
        }

        internal static void Seal(string key, string tag, byte[] nonce, Stream output, Action<Stream> payload)
        {
            byte[] salt = Part(nonce, 0, 16), iv = Part(nonce, 16, 16), encKey, macKey;
            Keys(key, salt, out encKey, out macKey);
            output.Write(Encoding.ASCII.GetBytes(tag), 0, 4);
            output.Write(salt, 0, 16);
            output.Write(iv, 0, 16);
            output.Write(new byte[32], 0, 32);
            using (var aes = Aes.Create())
            {
                // Not disposed: that would close output, which still takes the HMAC below.
                var cs = new CryptoStream(output, aes.CreateEncryptor(encKey, iv), CryptoStreamMode.Write);
                payload(cs);
                cs.FlushFinalBlock();
            }
            byte[] mac = Mac(output, macKey);
            output.Position = 36;
            output.Write(mac, 0, 32);
            output.Flush();
        }

        // The payload as a stream, or null: isSealed tells a wrong key or damage (true) from input
        // that is no sealed payload of this tag at all (false).
        internal static Stream Open(string key, string tag, Stream input, out bool isSealed)
        {
            isSealed = false;
            if (input.Length < HeadLength + 16) return null;
            byte[] head = new byte[HeadLength];
            input.Position = 0;
            ReadExactly(input, head, HeadLength);
            if (Encoding.ASCII.GetString(head, 0, 4) != tag) return null;
            isSealed = true;
            byte[] salt = Part(head, 4, 16), iv = Part(head, 20, 16), stored = Part(head, 36, 32), encKey, macKey;
            Keys(key, salt, out encKey, out macKey);
            byte[] mac = Mac(input, macKey);
            int diff = 0;
            for (int i = 0; i < 32; i++) diff |= mac[i] ^ stored[i];
            if (diff != 0) return null;
            input.Position = HeadLength;
            return new CryptoStream(input, Aes.Create().CreateDecryptor(encKey, iv), CryptoStreamMode.Read);
        }

        internal static byte[] SealBytes(string key, string tag, byte[] nonce, byte[] plain)
        {
            var ms = new MemoryStream();
            Seal(key, tag, nonce, ms, s => s.Write(plain, 0, plain.Length));
            return ms.ToArray();
        }

        internal static byte[] OpenBytes(string key, string tag, byte[] sealedBytes)
        {
            bool isSealed;
            Stream s = Open(key, tag, new MemoryStream(sealedBytes), out isSealed);
            if (s == null) return null;
            var ms = new MemoryStream();
            s.CopyTo(ms);
            return ms.ToArray();
        }

        // Copies exactly count bytes, so a payload's parts follow each other without separators.
        internal static void CopyExactly(Stream from, Stream to, long count)
        {
            byte[] buf = new byte[81920];
            while (count > 0)
            {
                int n = from.Read(buf, 0, (int)Math.Min(buf.Length, count));
                if (n <= 0) throw new EndOfStreamException();
                to.Write(buf, 0, n);
                count -= n;
            }
        }

        // A path as the callers hand it over: cut at its first Chr(0), backslashes as this system's.
        internal static string Clean(string path)
        {
            path = path ?? "";
            int nul = path.IndexOf('\0');
            if (nul >= 0) path = path.Substring(0, nul);
            return path.Replace('\\', Path.DirectorySeparatorChar);
        }

        // Overwrites the file's contents once with random bytes and forces them to the disk.
        internal static void Overwrite(string path)
        {
            File.SetAttributes(path, FileAttributes.Normal);
            using (var rng = RandomNumberGenerator.Create())
            using (var fs = new FileStream(path, FileMode.Open, FileAccess.Write, FileShare.None, 4096, FileOptions.WriteThrough))
            {
                byte[] buf = new byte[81920];
                for (long left = fs.Length; left > 0; left -= buf.Length)
                {
                    rng.GetBytes(buf);
                    fs.Write(buf, 0, (int)Math.Min(buf.Length, left));
                }
                fs.Flush(true);
            }
        }

        static void Keys(string key, byte[] salt, out byte[] encKey, out byte[] macKey)
        {
            using (var kdf = new Rfc2898DeriveBytes(key, salt, Rounds, HashAlgorithmName.SHA256))
            {
                byte[] k = kdf.GetBytes(64);
                encKey = Part(k, 0, 32);
                macKey = Part(k, 32, 32);
            }
        }

        // HMAC over the whole stream except the HMAC's own place.
        static byte[] Mac(Stream s, byte[] macKey)
        {
            using (var h = new HMACSHA256(macKey))
            {
                byte[] buf = new byte[81920];
                s.Position = 0;
                ReadExactly(s, buf, 36);
                h.TransformBlock(buf, 0, 36, null, 0);
                s.Position = HeadLength;
                int n;
                while ((n = s.Read(buf, 0, buf.Length)) > 0) h.TransformBlock(buf, 0, n, null, 0);
                h.TransformFinalBlock(buf, 0, 0);
                return h.Hash;
            }
        }

        static void ReadExactly(Stream s, byte[] buf, int count)
        {
            for (int got = 0, n; got < count; got += n)
                if ((n = s.Read(buf, got, count - got)) <= 0) throw new EndOfStreamException();
        }

        static byte[] Part(byte[] b, int start, int length)
        {
            byte[] p = new byte[length];
            Buffer.BlockCopy(b, start, p, 0, length);
            return p;
        }
    }
}

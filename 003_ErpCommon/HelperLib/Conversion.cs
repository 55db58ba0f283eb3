using System;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;
using System.Security.Cryptography;
using System.Text;
using System.Text.RegularExpressions;
using HelperLib.Extensions;

namespace HelperLib.Conversion
{
    /// <summary>Conversion helpers: text for SQL, word replacement, serialization and the symmetric cipher of query strings and secrets.</summary>
    public static class C
    {
        const string DefaultKey = "HelperLib.Conversion.C";

        public static bool IsBlank(object value) { return BaseExtensions.IsBlank(value); }

        public static string Str(object value) { return BaseExtensions.C2Str(value); }

        public static string StrDBSafe(string value) { return (value ?? "").Replace("'", "''"); }

        /// <summary>Replaces word only where it stands as a whole word, ignoring case.</summary>
        public static string ReplaceWord(string text, string word, string replacement)
        {
            if (string.IsNullOrEmpty(text) || string.IsNullOrEmpty(word)) return text;
            return Regex.Replace(text, @"(?<![\w#])" + Regex.Escape(word) + @"(?!\w)", replacement.Replace("$", "$$"), RegexOptions.IgnoreCase);
        }

        public static byte[] ToByteArray(object value)
        {
            if (value == null) return null;
            using (var ms = new MemoryStream())
            {
                new BinaryFormatter().Serialize(ms, value);
                return ms.ToArray();
            }
        }

        public static string Encrypt(string text) { return Encrypt(text, DefaultKey); }

        public static string Decrypt(object text) { return Decrypt(BaseExtensions.C2Str(text), DefaultKey); }

        /// <summary>AES with a key and IV derived from the key text; the same text and key always give the same cipher text, so encrypted names can be looked up.</summary>
        public static string Encrypt(string text, string key)
        {
            if (text == null) return null;
            using (var aes = Create(key))
            using (var enc = aes.CreateEncryptor())
            {
                byte[] plain = Encoding.UTF8.GetBytes(text);
                return Convert.ToBase64String(enc.TransformFinalBlock(plain, 0, plain.Length));
            }
        }

        /// <summary>Returns "" when the text is blank or was not made with this key.</summary>
        public static string Decrypt(string text, string key)
        {
            if (BaseExtensions.IsBlank(text)) return "";
            try
            {
                using (var aes = Create(key))
                using (var dec = aes.CreateDecryptor())
                {
                    byte[] data = Convert.FromBase64String(text);
                    return Encoding.UTF8.GetString(dec.TransformFinalBlock(data, 0, data.Length));
                }
            }
            catch (FormatException) { return ""; }
            catch (CryptographicException) { return ""; }
        }

        static Aes Create(string key)
        {
            var aes = Aes.Create();
            using (var sha = SHA256.Create())
            {
                byte[] k = sha.ComputeHash(Encoding.UTF8.GetBytes(key ?? ""));
                aes.Key = k;
                byte[] iv = new byte[16];
                Array.Copy(sha.ComputeHash(k), iv, 16);
                aes.IV = iv;
            }
            return aes;
        }
    }

    /// <summary>The string form of IsBlank for files that import HelperLib.Conversion alone.</summary>
    public static class StringExtensions
    {
        public static bool IsBlank(this string value) { return BaseExtensions.IsBlank(value); }
    }
}

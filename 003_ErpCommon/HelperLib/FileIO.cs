/*
 * File-name cleanup and zip creation. The three Zip overloads differ only in how they fill the
 * archive. Each passes a filler delegate to Write, which creates the target folder, applies the
 * password, runs the filler and saves. Write turns any exception into false plus a message in
 * error.
 */
using System;
using System.Collections.Generic;
using System.IO;
using Ionic.Zip;

namespace HelperLib.FileIO
{
    public static class FileIO
    {
        /// <summary>Replaces the characters a file name may not hold with '_'.</summary>
        public static string SanitizeFileName(string name)
        {
            if (name == null) return null;
            // Both the platform's invalid characters and a fixed list are replaced, so a name
            // cleaned here is also valid on other systems; "a/b:c" becomes "a_b_c".
            foreach (char c in Path.GetInvalidFileNameChars())
                name = name.Replace(c, '_');
            foreach (char c in new[] { '\\', '/', ':', '*', '?', '"', '<', '>', '|' })
                name = name.Replace(c, '_');
            return name;
        }
    }

    /// <summary>Zip archives (optionally password protected) through DotNetZip. Each method returns false and sets error on failure.</summary>
    public static class Compression
    {
        public static bool Zip(byte[] data, string entryName, string zipFile, string password, ref string error)
        {
            // Only the file-name part of entryName is kept, and an empty name gives an entry
            // called data.
            return Write(zipFile, password, ref error, z => z.AddEntry(string.IsNullOrEmpty(entryName) ? "data" : Path.GetFileName(entryName), data));
        }

        public static bool Zip(List<string> files, string zipFile, string password, ref string error)
        {
            // Each file is placed at the archive root, and its folder path is dropped.
            return Write(zipFile, password, ref error, z => { foreach (var f in files) z.AddFile(f, ""); });
        }

        /// <summary>path is a file or a folder.</summary>
        public static bool Zip(string path, string zipFile, string password, ref string error)
        {
            return Write(zipFile, password, ref error, z =>
            {
                // A folder's contents go to the archive root, not under the folder's own name.
                if (Directory.Exists(path)) z.AddDirectory(path, "");
                else z.AddFile(path, "");
            });
        }

        static bool Write(string zipFile, string password, ref string error, Action<ZipFile> fill)
        {
            try
            {
                string dir = Path.GetDirectoryName(zipFile);
                if (!string.IsNullOrEmpty(dir)) Directory.CreateDirectory(dir);
                using (var z = new ZipFile())
                {
                    // The password is set before fill runs, so it applies to the entries that fill
                    // adds. An empty password leaves the archive unencrypted.
                    if (!string.IsNullOrEmpty(password)) z.Password = password;
                    fill(z);
                    z.Save(zipFile);
                }
                return true;
            }
            catch (Exception e)
            {
                // error is written only on failure; on success it keeps whatever the caller passed
                // in.
                error = e.Message;
                return false;
            }
        }
    }
}

// Stand-in, not Chilkat's library: Chilkat.Zip with only the members LoaderDemo calls by reflection
// (VersionDownloader.UnzipFile), unpacking with System.IO.Compression. Built as ChilkatDotNet2.dll
// and ChilkatDotNet4.dll, the two file names the updater loads.
using System;
using System.IO;
using System.IO.Compression;
using System.Text.RegularExpressions;

namespace Chilkat
{
    public class Zip
    {
        private ZipArchive _archive;

        /// <summary>
        /// Kept only; this stand-in writes no temporary files.
        /// </summary>
        public string TempDir { get; set; }

        /// <summary>
        /// Chilkat's own licence unlock. The stand-in has no licence and refuses every code.
        /// </summary>
        public bool UnlockComponent(string unlockCode)
        {
            return false;
        }

        /// <summary>
        /// Returns false when the file cannot be opened as a zip.
        /// </summary>
        public bool OpenZip(string zipPath)
        {
            CloseZip();
            try
            {
                _archive = ZipFile.OpenRead(zipPath);
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Unpacks every entry under dirPath, keeping the zip's folders and overwriting existing
        /// files. Returns the number of files written, or -1 when no zip is open.
        /// </summary>
        public int Unzip(string dirPath)
        {
            return UnzipMatching(dirPath, "*", false);
        }

        /// <summary>
        /// As Unzip, for the entries whose path matches pattern (* and ? wildcards).
        /// </summary>
        public int UnzipMatching(string dirPath, string pattern, bool verbose)
        {
            if (_archive == null)
                return -1;
            Regex match = new Regex("^" + Regex.Escape(pattern).Replace(@"\*", ".*").Replace(@"\?", ".") + "$", RegexOptions.IgnoreCase);
            int count = 0;
            foreach (ZipArchiveEntry entry in _archive.Entries)
            {
                if (!match.IsMatch(entry.FullName))
                    continue;
                string target = Path.Combine(dirPath, entry.FullName);
                if (entry.FullName.EndsWith("/"))
                {
                    Directory.CreateDirectory(target);
                    continue;
                }
                Directory.CreateDirectory(Path.GetDirectoryName(target));
                entry.ExtractToFile(target, true);
                count++;
            }
            return count;
        }

        public void CloseZip()
        {
            if (_archive != null)
                _archive.Dispose();
            _archive = null;
        }
    }
}

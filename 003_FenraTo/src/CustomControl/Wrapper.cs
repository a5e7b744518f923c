using System.Collections.Generic;
using System.IO;
using ICSharpCode.SharpZipLib.Zip;

namespace FenraTo
{
    /// <summary>
    /// Packs several streams into one zip held in memory and unpacks them again, keeping their
    /// order: the letter layouts store header and footer this way, and saved grid layouts come
    /// back from the service as such a zip.
    /// </summary>
    public class Wrapper
    {
        /// <summary>
        /// Entries are named after the package, "LayOut0", "LayOut1", ... in the order given. The
        /// returned stream is positioned at its start.
        /// </summary>
        public MemoryStream CreateToMemoryStream(string vName, params Stream[] vStreams)
        {
            MemoryStream loResult = new MemoryStream();
            using (ZipOutputStream loZip = new ZipOutputStream(loResult))
            {
                loZip.IsStreamOwner = false;
                for (int i = 0; i < vStreams.Length; i++)
                {
                    loZip.PutNextEntry(new ZipEntry(vName + i));
                    vStreams[i].Position = 0;
                    vStreams[i].CopyTo(loZip);
                    loZip.CloseEntry();
                }
            }
            loResult.Position = 0;
            return loResult;
        }

        /// <summary>
        /// One stream per file entry, in the order the entries sit in the zip.
        /// </summary>
        public MemoryStream[] GetViaZipInput(Stream vZipStream)
        {
            List<MemoryStream> loEntries = new List<MemoryStream>();
            using (ZipInputStream loZip = new ZipInputStream(vZipStream))
            {
                loZip.IsStreamOwner = false;
                ZipEntry loEntry;
                while ((loEntry = loZip.GetNextEntry()) != null)
                {
                    if (!loEntry.IsFile)
                        continue;
                    MemoryStream loEntryStream = new MemoryStream();
                    loZip.CopyTo(loEntryStream);
                    loEntryStream.Position = 0;
                    loEntries.Add(loEntryStream);
                }
            }
            return loEntries.ToArray();
        }
    }
}

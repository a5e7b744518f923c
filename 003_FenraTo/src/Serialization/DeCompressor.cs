/*
 * Two static unzip entry points take a clsZipFile and, as written, return null for any input.
 */
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;
using Model;

namespace Serialization
{
    public class DeCompressor
    {
        public static byte[] UnZipData(clsZipFile oZipClass)
        {
            return null;
        }

        public static StreamReader UnZipFile(clsZipFile oZipClass)
        {
            return null;
        }
    }
}

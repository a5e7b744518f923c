// Stand-in, not the server: the two-tier server layer's shared message and the static helpers the clients
// call without a contract operation beside them (BLL.Compressor, Database.bllDatabase). The server's business layer is not part
// of this repository and is not rebuilt; every member throws NotSupportedException.
namespace BLL
{
    internal static class StandIn
    {
        public const string Message = "The two-tier server layer is not part of this repository and is not rebuilt.";
    }

    public static class Compressor
    {
        public static byte[] ConvertFileToByteArr(string FileName) { throw new System.NotSupportedException(StandIn.Message); }
        public static byte[] getUncompressByteArray(byte[] bytes) { throw new System.NotSupportedException(StandIn.Message); }
        public static byte[] getUncompressByteArray(byte[] bytes, string Password) { throw new System.NotSupportedException(StandIn.Message); }
        public static string createZip(string ZipName, params string[] FileNames) { throw new System.NotSupportedException(StandIn.Message); }
        public static System.Collections.Generic.IEnumerable<System.Collections.Generic.List<T>> SplitIntoChunks<T>(System.Collections.Generic.List<T> source, int chunkSize) { throw new System.NotSupportedException(StandIn.Message); }
    }
}

namespace Database
{
    public static class bllDatabase
    {
        public static bool isLocalMachine { get { throw new System.NotSupportedException(BLL.StandIn.Message); } }
    }
}

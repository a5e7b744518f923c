using System.IO;
using System.Runtime.Serialization;

namespace Serialization
{
    /// <summary>
    /// Turns an object graph into bytes and back for the service calls and for files saved on
    /// this machine. The bytes carry the type names, so Deserialize returns the object as it was
    /// serialized and callers cast it with "as".
    /// </summary>
    public static class Server
    {
        public static byte[] Serialize(object mData)
        {
            using (MemoryStream ms = new MemoryStream())
            {
                new NetDataContractSerializer().Serialize(ms, mData);
                return ms.ToArray();
            }
        }

        public static object Deserialize(byte[] mData)
        {
            using (MemoryStream ms = new MemoryStream(mData))
            {
                return new NetDataContractSerializer().Deserialize(ms);
            }
        }
    }

    /// <summary>
    /// The client side of the same format: what one side writes, the other reads.
    /// </summary>
    public static class Client
    {
        public static byte[] Serialize(object mData)
        {
            return Server.Serialize(mData);
        }

        public static object Deserialize(byte[] mData)
        {
            return Server.Deserialize(mData);
        }
    }
}

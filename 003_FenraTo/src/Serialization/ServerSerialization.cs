namespace ServerSerialization
{
    /// <summary>
    /// The name most screens use for the serializer; it writes and reads the bytes of
    /// Serialization.Server.
    /// </summary>
    public static class Client
    {
        public static byte[] Serialize(object mData)
        {
            return Serialization.Server.Serialize(mData);
        }

        public static object Deserialize(byte[] mData)
        {
            return Serialization.Server.Deserialize(mData);
        }
    }
}

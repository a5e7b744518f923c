using System.IO;
using System.Runtime.Serialization;
using System.Text;

namespace Model
{
    /// <summary>Text forms of the contracts, for values kept in the user's settings.</summary>
    public static class SerializationHelper
    {
        public static class DataContract
        {
            /// <summary>The object written by the data-contract serializer, as XML text.</summary>
            public static string Serialize(object value)
            {
                var serializer = new DataContractSerializer(value.GetType());
                using (var stream = new MemoryStream())
                {
                    serializer.WriteObject(stream, value);
                    return Encoding.UTF8.GetString(stream.ToArray());
                }
            }
        }
    }
}

using System.Runtime.Serialization;

namespace Model
{
    /// <summary>One serialized list among several sent in one reply.</summary>
    [DataContract]
    public class ListContainer
    {
        [DataMember]
        public byte[] ListItem { get; set; }
    }
}

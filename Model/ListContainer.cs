using System.Collections.Generic;
using System.Data;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>One serialized list among several sent in one reply, or a data set with the path it belongs to.</summary>
    [DataContract]
    public class ListContainer
    {
        [DataMember]
        public byte[] ListItem { get; set; }

        [DataMember]
        public List<string[]> ListValue { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public DataSet mContainer { get; set; }

        [DataMember]
        public string mFilePath { get; set; }
    }
}

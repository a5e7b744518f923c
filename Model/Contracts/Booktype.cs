using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Booktype
    {
        [DataMember]
        public string GroupCode { get; set; }

        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string Code { get; set; }

        [DataMember]
        public string CdslBook { get; set; }

        [DataMember]
        public string DEMPRINT { get; set; }

        [DataMember]
        public string GroupName { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientDetailsForSearch
    {
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string TermCode { get; set; }
    }
}

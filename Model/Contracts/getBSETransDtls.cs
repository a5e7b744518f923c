using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getBSETransDtls
    {
        [DataMember]
        public string NCHARGEINRS { get; set; }

        [DataMember]
        public string NENDTRADES { get; set; }

        [DataMember]
        public string NSTARTTRADES { get; set; }

        [DataMember]
        public string CEXCHANGECODE { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }
    }
}

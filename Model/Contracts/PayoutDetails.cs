using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PayoutDetails
    {
        [DataMember]
        public string NVALUE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string CISINCODE { get; set; }

        [DataMember]
        public string NMARKET { get; set; }

        [DataMember]
        public string NQUANTITY { get; set; }

        [DataMember]
        public string NVALFACTOR { get; set; }

        [DataMember]
        public string NRELEASEVALUE { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MarginFunding
    {
        [DataMember]
        public string NADHOCCHARGES { get; set; }

        [DataMember]
        public string NCRAPPROVED { get; set; }

        [DataMember]
        public string CMODEOFTRANSFER { get; set; }

        [DataMember]
        public string NCRBAL { get; set; }

        [DataMember]
        public string NAMTREQUEST { get; set; }

        [DataMember]
        public string NSERVICETAX { get; set; }

        [DataMember]
        public string NCRAPPROVEDWITHOUTADHOC { get; set; }

        [DataMember]
        public string NTILLDATEBAL { get; set; }

        [DataMember]
        public string lTaxable { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PoaMarginPledgeRequestSC
    {
        [DataMember]
        public string NENTEREDQUANTITY { get; set; }

        [DataMember]
        public string NNEWENTEREDVALUE { get; set; }

        [DataMember]
        public string NALLOWABLE { get; set; }

        [DataMember]
        public string NMARKETRATE { get; set; }

        [DataMember]
        public string NVALFACTOR { get; set; }
    }
}

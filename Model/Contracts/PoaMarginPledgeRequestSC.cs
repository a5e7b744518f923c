using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PoaMarginPledgeRequestSC
    {
        [DataMember]
        public double NENTEREDQUANTITY { get; set; }

        [DataMember]
        public double NNEWENTEREDVALUE { get; set; }

        [DataMember]
        public int NALLOWABLE { get; set; }

        [DataMember]
        public string NMARKETRATE { get; set; }

        [DataMember]
        public string NVALFACTOR { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modBrokerageVariation
    {
        [DataMember]
        public int nentirestate { get; set; }

        [DataMember]
        public int nentrBranch { get; set; }

        [DataMember]
        public int nentrFamily { get; set; }

        [DataMember]
        public int nentrRegion { get; set; }

        [DataMember]
        public int nentrSubFamily { get; set; }

        [DataMember]
        public int nentrZone { get; set; }

        [DataMember]
        public int nentireproducts { get; set; }

        [DataMember]
        public string BrokCategry { get; set; }

        [DataMember]
        public string BrokCode { get; set; }

        [DataMember]
        public string FilteredBranch { get; set; }

        [DataMember]
        public string OldBrokCode { get; set; }

        [DataMember]
        public string cFamily { get; set; }

        [DataMember]
        public string cRegion { get; set; }

        [DataMember]
        public string cSubfamily { get; set; }

        [DataMember]
        public string cZone { get; set; }

        [DataMember]
        public string cstate { get; set; }

        [DataMember]
        public DateTime dOldExpirydt { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modBrokerageVariation
    {
        [DataMember]
        public string nentirestate { get; set; }

        [DataMember]
        public string nentrBranch { get; set; }

        [DataMember]
        public string nentrFamily { get; set; }

        [DataMember]
        public string nentrRegion { get; set; }

        [DataMember]
        public string nentrSubFamily { get; set; }

        [DataMember]
        public string nentrZone { get; set; }

        [DataMember]
        public string nentireproducts { get; set; }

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
        public string dOldExpirydt { get; set; }
    }
}

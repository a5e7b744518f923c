using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModContractRegSC
    {
        [DataMember]
        public string CREASONFORREJECTION { get; set; }

        [DataMember]
        public string DACKNOWLEDGEMENTDATE { get; set; }

        [DataMember]
        public string NCANCELLED { get; set; }

        [DataMember]
        public string NCONTRACTACKNOWLEDGE { get; set; }

        [DataMember]
        public string NMARKET { get; set; }

        [DataMember]
        public string NMARKETVALUE { get; set; }

        [DataMember]
        public string NNETBROK { get; set; }

        [DataMember]
        public string NNETRATE { get; set; }

        [DataMember]
        public string NNETVALUE { get; set; }

        [DataMember]
        public string NQUANTITY { get; set; }

        [DataMember]
        public string NTOTBROK { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class StateWiseStampSC
    {
        [DataMember]
        public string cStampon { get; set; }

        [DataMember]
        public string Cstate { get; set; }

        [DataMember]
        public string ingstapplicable { get; set; }

        [DataMember]
        public string Ccashsearchcode { get; set; }

        [DataMember]
        public string NDAYMAXIMUMAMOUNT { get; set; }

        [DataMember]
        public string NDAYMINIMUMAMOUNT { get; set; }

        [DataMember]
        public string cExchcode { get; set; }

        [DataMember]
        public string nAgriJobstampcharges { get; set; }

        [DataMember]
        public string nBondDeliverystampcharges { get; set; }

        [DataMember]
        public string nBondDeliverystampocharges { get; set; }

        [DataMember]
        public string nBondJobstampcharges { get; set; }

        [DataMember]
        public string nBondJobstampocharges { get; set; }

        [DataMember]
        public string nDeliverystampcharges { get; set; }

        [DataMember]
        public string nDeliverystampocharges { get; set; }

        [DataMember]
        public string nJobstampcharges { get; set; }

        [DataMember]
        public string nJobstampocharges { get; set; }

        [DataMember]
        public string nMaximumamount { get; set; }

        [DataMember]
        public string nMinimumamount { get; set; }

        [DataMember]
        public string nRecordstatus { get; set; }
    }
}

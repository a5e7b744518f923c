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
        public int ingstapplicable { get; set; }

        [DataMember]
        public string Ccashsearchcode { get; set; }

        [DataMember]
        public int NDAYMAXIMUMAMOUNT { get; set; }

        [DataMember]
        public int NDAYMINIMUMAMOUNT { get; set; }

        [DataMember]
        public string cExchcode { get; set; }

        [DataMember]
        public int nAgriJobstampcharges { get; set; }

        [DataMember]
        public int nBondDeliverystampcharges { get; set; }

        [DataMember]
        public int nBondDeliverystampocharges { get; set; }

        [DataMember]
        public int nBondJobstampcharges { get; set; }

        [DataMember]
        public int nBondJobstampocharges { get; set; }

        [DataMember]
        public double nDeliverystampcharges { get; set; }

        [DataMember]
        public double nDeliverystampocharges { get; set; }

        [DataMember]
        public double nJobstampcharges { get; set; }

        [DataMember]
        public double nJobstampocharges { get; set; }

        [DataMember]
        public double nMaximumamount { get; set; }

        [DataMember]
        public double nMinimumamount { get; set; }

        [DataMember]
        public int nRecordstatus { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ActualSettlementReportParam
    {
        [DataMember]
        public DateTime DTRANDATE { get; set; }

        [DataMember]
        public string NTEMPDEPOSITEEXCHANGE { get; set; }

        [DataMember]
        public string NTEMPDEPOSITEFUND { get; set; }

        [DataMember]
        public DateTime DMARKETDATE { get; set; }

        [DataMember]
        public double NTOTAL1 { get; set; }

        [DataMember]
        public double NDEPOSITEEXCHANGE { get; set; }

        [DataMember]
        public double NDEPOSITEFUND { get; set; }

        [DataMember]
        public double NBENVALUE { get; set; }

        [DataMember]
        public double NCLRCLIENTBANKBAL { get; set; }

        [DataMember]
        public int NTOTAL2 { get; set; }

        [DataMember]
        public int NTOTALCREDITOR { get; set; }

        [DataMember]
        public double NCLRSETTLEBANKBAL { get; set; }
    }
}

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
        public double NTEMPDEPOSITEEXCHANGE { get; set; }

        [DataMember]
        public double NTEMPDEPOSITEFUND { get; set; }

        [DataMember]
        public DateTime DMARKETDATE { get; set; }

        [DataMember]
        public double NTOTAL1 { get; set; }

        [DataMember]
        public string NDEPOSITEEXCHANGE { get; set; }

        [DataMember]
        public string NDEPOSITEFUND { get; set; }

        [DataMember]
        public string NBENVALUE { get; set; }

        [DataMember]
        public string NCLRCLIENTBANKBAL { get; set; }

        [DataMember]
        public string NTOTAL2 { get; set; }

        [DataMember]
        public string NTOTALCREDITOR { get; set; }

        [DataMember]
        public string NCLRSETTLEBANKBAL { get; set; }
    }
}

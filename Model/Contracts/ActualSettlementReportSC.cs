using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ActualSettlementReportSC
    {
        [DataMember]
        public string Header1 { get; set; }

        [DataMember]
        public string Header2 { get; set; }

        [DataMember]
        public string Header2Value { get; set; }

        [DataMember]
        public string Healder1Value { get; set; }
    }
}

/*
 * Two header strings and two nullable doubles, so either value can be null, which is distinct from
 * zero.
 */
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
        public double? Header2Value { get; set; }

        [DataMember]
        public double? Healder1Value { get; set; }
    }
}

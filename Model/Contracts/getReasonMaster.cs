/*
 * Carries a reason code and name, a ReadOnly flag held as a string rather than a bool, and five
 * numbered cTaxPayReason strings. All of them are serialized under their property names as data
 * members.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getReasonMaster
    {
        [DataMember]
        public string cReasonCode { get; set; }

        [DataMember]
        public string cReasonName { get; set; }

        [DataMember]
        public string ReadOnly { get; set; }

        [DataMember]
        public string cTaxPayReason1 { get; set; }

        [DataMember]
        public string cTaxPayReason2 { get; set; }

        [DataMember]
        public string cTaxPayReason3 { get; set; }

        [DataMember]
        public string cTaxPayReason4 { get; set; }

        [DataMember]
        public string cTaxPayReason5 { get; set; }
    }
}

/*
 * Carries nine string members, from CompName to Remark, as a data contract; the Igr* ones are
 * plain strings too, so any flag or code values in them are not checked here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class RakshakActSC
    {
        [DataMember]
        public string CompName { get; set; }

        [DataMember]
        public string FinYear { get; set; }

        [DataMember]
        public string FirmCode { get; set; }

        [DataMember]
        public string IgrMastPickup { get; set; }

        [DataMember]
        public string IgrRiskBen { get; set; }

        [DataMember]
        public string IgrRiskFin { get; set; }

        [DataMember]
        public string IgrRiskTd { get; set; }

        [DataMember]
        public string IgrTermPickup { get; set; }

        [DataMember]
        public string Remark { get; set; }
    }
}

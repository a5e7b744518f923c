/*
 * Carries five status strings as a data contract. All of them are text, so whatever values the
 * producer sets pass through unchecked.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PayReqClientStatusCheck
    {
        [DataMember]
        public string PayReqCSTATUS { get; set; }

        [DataMember]
        public string ClDetailActive { get; set; }

        [DataMember]
        public string AcctgencStatus { get; set; }

        [DataMember]
        public string DebarredUser18 { get; set; }

        [DataMember]
        public string PayReqENTRYDONEAT { get; set; }
    }
}

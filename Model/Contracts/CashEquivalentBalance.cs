/*
 * Data contract of a CommExch string and two non-nullable dates, DTRANSDATE and DTRANSACTIONDT,
 * which read DateTime.MinValue when omitted.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CashEquivalentBalance
    {
        [DataMember]
        public string CommExch { get; set; }

        [DataMember]
        public DateTime DTRANSDATE { get; set; }

        [DataMember]
        public DateTime DTRANSACTIONDT { get; set; }
    }
}

/*
 * Serializable set of charge options that mixes bools and strings: the Charge members and several
 * C-prefixed members are bool switches, while the members ending in brok are strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExtraChargesSC
    {
        /// <summary>
        /// IsReadOnly is serialized like the other members, so it travels with the data; this class
        /// never blocks setting any member.
        /// </summary>
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string Cashturnoverbrok { get; set; }

        [DataMember]
        public string Cdeliverybrok { get; set; }

        [DataMember]
        public bool Cfobrokerage { get; set; }

        [DataMember]
        public bool Chargeservicetax { get; set; }

        [DataMember]
        public bool Chargestttax { get; set; }

        [DataMember]
        public bool Chargeturnovertax { get; set; }

        [DataMember]
        public string Conesidebrok { get; set; }

        [DataMember]
        public bool Cothercharges { get; set; }

        [DataMember]
        public string Cpassonlotwisebrok { get; set; }

        [DataMember]
        public bool Cstampcharges { get; set; }
    }
}

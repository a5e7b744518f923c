/*
 * Carries three charge values as strings rather than numbers, so readers must parse them before
 * use and handle null or non-numeric text.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BeneficarySettlementCharges
    {
        [DataMember]
        public string NGLOBALBENTOPOOLCHG { get; set; }

        [DataMember]
        public string NINTSETTLECHG { get; set; }

        [DataMember]
        public string NOFFMARKETCHG { get; set; }
    }
}

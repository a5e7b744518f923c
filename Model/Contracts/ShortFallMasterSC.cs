/*
 * Pairs one string code with three double values in a data contract; any double that is left unset
 * deserializes as 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ShortFallMasterSC
    {
        [DataMember]
        public string cChargeCode { get; set; }

        [DataMember]
        public double nCashPercent { get; set; }

        [DataMember]
        public double nCollatralPercent { get; set; }

        [DataMember]
        public double nIncludePOAStock { get; set; }
    }
}

/*
 * Holds per-client turnover figures: client code and name, gross purchases, gross sales, brokerage
 * and two PIE-suffixed values. Every member is a string, so totals need parsing before any
 * arithmetic.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getTurnOver
    {
        [DataMember]
        public string CLIENTNAME { get; set; }

        [DataMember]
        public string NGROSSBRKPIE { get; set; }

        [DataMember]
        public string CLIENTCODE { get; set; }

        [DataMember]
        public string BROKERAGE { get; set; }

        [DataMember]
        public string GROSSPURCH { get; set; }

        [DataMember]
        public string GROSSSALES { get; set; }

        [DataMember]
        public string NTURNPIE { get; set; }
    }
}

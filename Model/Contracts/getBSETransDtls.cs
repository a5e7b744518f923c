/*
 * Holds an NCHARGEINRS amount for a trade range bounded by NSTARTTRADES and NENDTRADES, keyed by
 * exchange code and OOWNCODE; the amount and both bounds are doubles.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getBSETransDtls
    {
        [DataMember]
        public double NCHARGEINRS { get; set; }

        [DataMember]
        public double NENDTRADES { get; set; }

        [DataMember]
        public double NSTARTTRADES { get; set; }

        [DataMember]
        public string CEXCHANGECODE { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }
    }
}

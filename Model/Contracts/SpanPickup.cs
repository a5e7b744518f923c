/*
 * Holds a string code, two bool members, an EXCHCODE string and a long NROWNUMBER, whose 64-bit
 * range exceeds what an int can hold.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SpanPickup
    {
        [DataMember]
        public string cChargeCode { get; set; }

        [DataMember]
        public bool nInitialMargin { get; set; }

        [DataMember]
        public bool nMTMMargin { get; set; }

        [DataMember]
        public string EXCHCODE { get; set; }

        [DataMember]
        public long NROWNUMBER { get; set; }
    }
}

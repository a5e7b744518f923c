/*
 * Carries one scrip row as a data contract: code and name strings, an int NMARKETRATE, and
 * NHAIRCUT held as text rather than as a number.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MarketRateSC
    {
        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public int NMARKETRATE { get; set; }

        [DataMember]
        public string NHAIRCUT { get; set; }
    }
}

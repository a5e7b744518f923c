/*
 * Serializable row holding quantity, rate and factor as doubles, a pick-up int, and code and name
 * strings. No member is derived from another inside the class, so any value computed from
 * QUANTITY, NMARKETRATE and NVALFACTOR is formed by whoever reads the row.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BenTransfer
    {
        [DataMember]
        public double QUANTITY { get; set; }

        [DataMember]
        public double NMARKETRATE { get; set; }

        [DataMember]
        public int NSTOCKPICKUP { get; set; }

        [DataMember]
        public double NVALFACTOR { get; set; }

        [DataMember]
        public string CISINCODE { get; set; }

        [DataMember]
        public string CLIENTOCODE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }
    }
}

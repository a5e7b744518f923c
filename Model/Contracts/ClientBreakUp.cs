/*
 * Serializable record of client and scrip identifiers alongside several double-valued quantities,
 * rates and factors; no value here is computed from another.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientBreakUp
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        /// <summary>
        /// These values are double, so decimal fractions such as 0.1 are held only approximately,
        /// and sums of them can drift by tiny amounts.
        /// </summary>
        [DataMember]
        public double NVALUE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public double NMARKETRATE { get; set; }

        [DataMember]
        public double NTODEL { get; set; }

        [DataMember]
        public double NVALFACTOR { get; set; }

        [DataMember]
        public string CISINCODE { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public double NPLEDGEQTY { get; set; }
    }
}

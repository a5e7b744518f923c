/*
 * Serializable ageing row per client with branch, family and sub-family, an inactive marker,
 * several balance figures and twelve day-bucket totals. Every number except NINACTIVE is held as a
 * string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class tblDebtCredtAgeing
    {
        /// <summary>
        /// NINACTIVE is the only int member and reads zero when not set.
        /// </summary>
        [DataMember]
        public int NINACTIVE { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CFAMILY { get; set; }

        [DataMember]
        public string CSUBFAMILY { get; set; }

        /// <summary>
        /// The balance fields are text too, so summing them requires parsing each one first.
        /// </summary>
        [DataMember]
        public string NBEYONDBALANCE { get; set; }

        [DataMember]
        public string NCURRENTBALANCE { get; set; }

        [DataMember]
        public string NMARGINBALANCE { get; set; }

        [DataMember]
        public string NNETBALANCE { get; set; }

        [DataMember]
        public string NTODAYSBALANCE { get; set; }

        /// <summary>
        /// NTOTALDAYS1 to NTOTALDAYS12 are strings, so they sort and compare as text unless parsed;
        /// for example, "9" sorts after "10".
        /// </summary>
        [DataMember]
        public string NTOTALDAYS1 { get; set; }

        [DataMember]
        public string NTOTALDAYS10 { get; set; }

        [DataMember]
        public string NTOTALDAYS11 { get; set; }

        [DataMember]
        public string NTOTALDAYS12 { get; set; }

        [DataMember]
        public string NTOTALDAYS2 { get; set; }

        [DataMember]
        public string NTOTALDAYS3 { get; set; }

        [DataMember]
        public string NTOTALDAYS4 { get; set; }

        [DataMember]
        public string NTOTALDAYS5 { get; set; }

        [DataMember]
        public string NTOTALDAYS6 { get; set; }

        [DataMember]
        public string NTOTALDAYS7 { get; set; }

        [DataMember]
        public string NTOTALDAYS8 { get; set; }

        [DataMember]
        public string NTOTALDAYS9 { get; set; }

        [DataMember]
        public string NUNCLEAREDBALANCE { get; set; }
    }
}

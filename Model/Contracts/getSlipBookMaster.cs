/*
 * Describes a slip book: exchange, book type, slip-book code and prefix, the slip-number range,
 * and counts for usage, allowed entries and pages.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getSlipBookMaster
    {
        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public int NSTARTSLIPNUMBER { get; set; }

        [DataMember]
        public string NUSED { get; set; }

        [DataMember]
        public string CBOOKTYPE { get; set; }

        [DataMember]
        public string CSLIPBOOK { get; set; }

        /// <summary>
        /// NSTARTSLIPNUMBER is an int and NBOOKNUMBER a long, but this end number and the count
        /// members are strings, so range arithmetic needs them parsed first.
        /// </summary>
        [DataMember]
        public string NENDSLIPNUMBER { get; set; }

        [DataMember]
        public long NBOOKNUMBER { get; set; }

        [DataMember]
        public string ICPREFIX { get; set; }

        [DataMember]
        public string NENTRIESALLOWED { get; set; }

        [DataMember]
        public string NTOTALPAGES { get; set; }
    }
}

/*
 * Data contract for one demat row. It holds client code and name, branch, DP codes and IDs for the
 * client and the beneficiary, grade, payout status, POA account, balance, and display fields such
 * as a background colour.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModDematDetails
    {
        [DataMember]
        public string CCLIENTNAME { get; set; }

        /// <summary>
        /// RowId, NINDICATOR and nDeleteRecord are ints that read as zero when not set, so a zero
        /// value cannot be told apart from an absent one.
        /// </summary>
        [DataMember]
        public int RowId { get; set; }

        [DataMember]
        public double NSTKPICKUP { get; set; }

        [DataMember]
        public string CBGCOLOR { get; set; }

        [DataMember]
        public string CBRANCHCODE { get; set; }

        [DataMember]
        public int NINDICATOR { get; set; }

        [DataMember]
        public int nDeleteRecord { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTGIVDEPOSITORY { get; set; }

        /// <summary>
        /// NPRODUCTCODE and FINBALANCE are strings, not numbers, so they carry whatever text the
        /// source supplies and need parsing before any arithmetic.
        /// </summary>
        [DataMember]
        public string NPRODUCTCODE { get; set; }

        [DataMember]
        public string CBENDPCODE { get; set; }

        [DataMember]
        public string CBENDPID { get; set; }

        [DataMember]
        public string CCLIENTDPCODE { get; set; }

        [DataMember]
        public string CCLIENTDPID { get; set; }

        [DataMember]
        public string CDEMATGRADE { get; set; }

        [DataMember]
        public string CGIVDEPOSITORY { get; set; }

        [DataMember]
        public string CPAYOUTSTATUS { get; set; }

        [DataMember]
        public string CPOAACCOUNT { get; set; }

        [DataMember]
        public string FINBALANCE { get; set; }
    }
}

/*
 * Data contract for one file entry: book-type, file-type, operation and exchange codes, old and
 * new file names, a settlement number and dates, the NSelect and IsFileExists bools, and record
 * counts with a response message. The failed, successful and total counts are separate ints.
 * Nothing here keeps failed plus successful equal to the total, so the code that fills them has
 * to.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModSettleExchMast
    {
        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public string CFILETYPE { get; set; }

        [DataMember]
        public string COPERATION { get; set; }

        [DataMember]
        public string CEXCHANGE { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string CFILENAME { get; set; }

        [DataMember]
        public int NSETTLEMENTNO { get; set; }

        [DataMember]
        public string CNEWFILENAME { get; set; }

        [DataMember]
        public DateTime DTRANDATE { get; set; }

        /// <summary>
        /// CBOOKTYPE and CBOOKTYPECODE are distinct string members; setting one does not change the
        /// other.
        /// </summary>
        [DataMember]
        public string CBOOKTYPE { get; set; }

        [DataMember]
        public string OPTIONNAME { get; set; }

        [DataMember]
        public string CSEGMENTPERMITTED { get; set; }

        [DataMember]
        public string MemberCode { get; set; }

        [DataMember]
        public int NFAILEDRECORDS { get; set; }

        [DataMember]
        public int NSUCCESSRECRODS { get; set; }

        [DataMember]
        public int NTOTALRECORDS { get; set; }

        [DataMember]
        public string CRESPONSEMSG { get; set; }

        [DataMember]
        public string cMainmember { get; set; }

        [DataMember]
        public string tcMainFile { get; set; }

        /// <summary>
        /// IgnoreBrokerage is a string, not a bool like NSelect and IsFileExists.
        /// </summary>
        [DataMember]
        public string IgnoreBrokerage { get; set; }

        [DataMember]
        public bool IsFileExists { get; set; }

        /// <summary>
        /// PAYOUT_DATE_S is DateTime.MinValue when not set, and so is DTRANDATE.
        /// </summary>
        [DataMember]
        public DateTime PAYOUT_DATE_S { get; set; }

        [DataMember]
        public string tcPayoutFile { get; set; }
    }
}

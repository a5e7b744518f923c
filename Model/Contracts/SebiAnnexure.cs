/*
 * Data contract for one client row of balances and obligations. Nearly all members are double, and
 * each defaults to 0 when its element is absent. The exceptions are ClientCode, BranchCode,
 * DematAccountNo, nBalancemargin and transactionDate, which are strings. DataContractSerializer
 * writes members in alphabetical order of name, not declaration order. Renaming any property
 * changes its element name, and incoming data under the old name is then dropped.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SebiAnnexure
    {
        [DataMember]
        public double NCHARGEAMOUNT { get; set; }

        [DataMember]
        public double NINTEREST { get; set; }

        [DataMember]
        public double NCURBALANCECR { get; set; }

        [DataMember]
        public double NCURBALANCE { get; set; }

        [DataMember]
        public double NFUNDRETAIN { get; set; }

        /// <summary>
        /// ClientCode and BranchCode identify the row; nothing here checks them for null or empty
        /// values.
        /// </summary>
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public double NCOLATERALCR { get; set; }

        [DataMember]
        public double NCOLATERALDR { get; set; }

        [DataMember]
        public double NFUNDRETAINCLIENT { get; set; }

        [DataMember]
        public double NSECURITYVALUE { get; set; }

        [DataMember]
        public double NSECURITYVALUECR { get; set; }

        [DataMember]
        public double UNENCUMBECR { get; set; }

        [DataMember]
        public double UNENCUMBEDR { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public double NDELAYPAY_ADOC_CHG { get; set; }

        /// <summary>
        /// Members come in suffix sets across the prefixes NNSECUR, NNSEF, NNSE and NOTHER: OSOBL,
        /// T1BAL and SPAN.
        /// </summary>
        [DataMember]
        public double NNSECUROSOBL { get; set; }

        [DataMember]
        public double NNSECURT1BAL { get; set; }

        [DataMember]
        public double NNSEFOSOBL { get; set; }

        [DataMember]
        public double NNSEFT1BAL { get; set; }

        [DataMember]
        public double NNSEOSOBL { get; set; }

        [DataMember]
        public double NNSET1BAL { get; set; }

        [DataMember]
        public double NOTHEROSOBL { get; set; }

        [DataMember]
        public double NOTHERT1BAL { get; set; }

        [DataMember]
        public double NSTOCKPAYIN { get; set; }

        /// <summary>
        /// A string, so leading zeros and non-digit characters are kept as sent.
        /// </summary>
        [DataMember]
        public string DematAccountNo { get; set; }

        [DataMember]
        public double NBANKGUARANTEE { get; set; }

        [DataMember]
        public double NFDRVALUE { get; set; }

        [DataMember]
        public double NFUNDSETTLE { get; set; }

        [DataMember]
        public double NFUTURESETTLE { get; set; }

        [DataMember]
        public double NMARGINAFTERPLEDGE { get; set; }

        [DataMember]
        public double NPAYOUT { get; set; }

        [DataMember]
        public double NRETENTION { get; set; }

        [DataMember]
        public double NSECBEFORE { get; set; }

        [DataMember]
        public double NSECSETTLE { get; set; }

        [DataMember]
        public double NTOTALBALANCE { get; set; }

        [DataMember]
        public double NTOTALCR { get; set; }

        [DataMember]
        public double NTOTALDR { get; set; }

        [DataMember]
        public double NTOTALSECCR { get; set; }

        [DataMember]
        public double NTOTALSECDR { get; set; }

        [DataMember]
        public double NTOTRETENTION { get; set; }

        [DataMember]
        public double NTOTSECRELEASE { get; set; }

        /// <summary>
        /// Unlike the other balance members, nBalancemargin is a string and must be parsed before
        /// arithmetic.
        /// </summary>
        [DataMember]
        public string nBalancemargin { get; set; }

        /// <summary>
        /// The TURN set uses NSECURTURN, without the doubled N of NNSECURSPAN, so lookups by name
        /// must spell it that way.
        /// </summary>
        [DataMember]
        public double NNSECURSPAN { get; set; }

        [DataMember]
        public double NNSEFSPAN { get; set; }

        [DataMember]
        public double NNSEFTURN { get; set; }

        [DataMember]
        public double NNSESPAN { get; set; }

        [DataMember]
        public double NNSETURN { get; set; }

        [DataMember]
        public double NOTHERSPAN { get; set; }

        [DataMember]
        public double NOTHERTURN { get; set; }

        [DataMember]
        public double NSECURTURN { get; set; }

        /// <summary>
        /// The date travels as a string, so no DateTime.MinValue default applies and no format is
        /// checked.
        /// </summary>
        [DataMember]
        public string transactionDate { get; set; }
    }
}

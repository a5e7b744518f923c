/*
 * Data contract for one imported receipt row. It holds double amounts, int status and indicator
 * codes, a long entry id, one DateTime voucher date, two bool flags and string bank, cheque,
 * client and narration fields. Member names mix casing (icVoucherNo, icclientcode), and XML
 * element names are case-sensitive. A sender must therefore match each name exactly, or the member
 * keeps its default.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ScReciptImport
    {
        [DataMember]
        public int inSelected { get; set; }

        /// <summary>
        /// Both inAmount and inDepositamount are double and default to 0 when absent.
        /// </summary>
        [DataMember]
        public double inAmount { get; set; }

        [DataMember]
        public string icVoucherNo { get; set; }

        [DataMember]
        public double inDepositamount { get; set; }

        [DataMember]
        public bool SourceUpdated { get; set; }

        [DataMember]
        public string icAccountNumber { get; set; }

        [DataMember]
        public string icBranchCode { get; set; }

        [DataMember]
        public string icReChqNum { get; set; }

        [DataMember]
        public string icclientcode { get; set; }

        [DataMember]
        public string icBankName { get; set; }

        [DataMember]
        public string icCheckedExist { get; set; }

        [DataMember]
        public string icStatus { get; set; }

        /// <summary>
        /// Bool; false when the element is absent.
        /// </summary>
        [DataMember]
        public bool AtomBankupdate { get; set; }

        [DataMember]
        public string ModeofTransfer { get; set; }

        [DataMember]
        public string cUtrnumber { get; set; }

        [DataMember]
        public string icBankCode { get; set; }

        [DataMember]
        public string icContraEntry { get; set; }

        [DataMember]
        public string icExchange { get; set; }

        [DataMember]
        public string icFiller { get; set; }

        [DataMember]
        public string icFiller2 { get; set; }

        [DataMember]
        public string icFiller3 { get; set; }

        [DataMember]
        public string iccrdrindicator { get; set; }

        [DataMember]
        public string icdrcrindicator { get; set; }

        [DataMember]
        public string icnarration1 { get; set; }

        [DataMember]
        public string icnarration2 { get; set; }

        [DataMember]
        public string icnarration3 { get; set; }

        [DataMember]
        public string icnarration4 { get; set; }

        /// <summary>
        /// Non-nullable; an absent date deserializes as DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime idVoucherDate { get; set; }

        [DataMember]
        public int inBankReco { get; set; }

        [DataMember]
        public int inChqBounStatus { get; set; }

        [DataMember]
        public int inEntryIndicator { get; set; }

        /// <summary>
        /// The only long member, so ids beyond the int range fit here.
        /// </summary>
        [DataMember]
        public long inEntryUID { get; set; }

        /// <summary>
        /// inFiller4 is an int while icFiller, icFiller2 and icFiller3 are strings.
        /// </summary>
        [DataMember]
        public int inFiller4 { get; set; }

        [DataMember]
        public int inProdCode { get; set; }

        [DataMember]
        public string lcAcBkCode { get; set; }

        [DataMember]
        public int nPurposecode { get; set; }
    }
}

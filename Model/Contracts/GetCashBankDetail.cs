/*
 * Carries one row of bank, cheque, narration, messaging and audit fields as a data contract; every
 * member is an independent auto-property serialized under its exact name, and most values, dates
 * and amounts included, are plain strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetCashBankDetail
    {
        [DataMember]
        public string CBNUMBER { get; set; }

        [DataMember]
        public string BANKCODE { get; set; }

        /// <summary>
        /// ChkGrdSelect and IsImage are bools and come out false when the data omits them.
        /// </summary>
        [DataMember]
        public bool ChkGrdSelect { get; set; }

        /// <summary>
        /// BANKRECO is the only int member and defaults to 0 when absent.
        /// </summary>
        [DataMember]
        public int BANKRECO { get; set; }

        [DataMember]
        public string BANKNAME { get; set; }

        [DataMember]
        public string EXCHANGE { get; set; }

        [DataMember]
        public string CMOBILE { get; set; }

        [DataMember]
        public string CSMSMESSAGE { get; set; }

        [DataMember]
        public bool IsImage { get; set; }

        /// <summary>
        /// The four numbered narration members are separate strings alongside NARRATION; nothing
        /// here joins or splits them.
        /// </summary>
        [DataMember]
        public string cNarration1 { get; set; }

        [DataMember]
        public string cNarration2 { get; set; }

        [DataMember]
        public string cNarration3 { get; set; }

        [DataMember]
        public string cNarration4 { get; set; }

        [DataMember]
        public string BRANCHCODE { get; set; }

        /// <summary>
        /// CBDATE and ENTRYDATETIME are strings rather than DateTime, so their format is whatever
        /// the data supplies.
        /// </summary>
        [DataMember]
        public string CBDATE { get; set; }

        [DataMember]
        public string CBNAME { get; set; }

        [DataMember]
        public string CBOOWNCODE { get; set; }

        [DataMember]
        public string CHEQUE { get; set; }

        [DataMember]
        public string CSENDSMS { get; set; }

        [DataMember]
        public string NPRODUCTCODE { get; set; }

        [DataMember]
        public string CREATEDBY { get; set; }

        /// <summary>
        /// CREDIT and VDEBIT are strings, so any arithmetic on them needs parsing by the caller,
        /// and non-numeric text passes through unchanged.
        /// </summary>
        [DataMember]
        public string CREDIT { get; set; }

        [DataMember]
        public string DEALER { get; set; }

        [DataMember]
        public string ENTRYDATETIME { get; set; }

        [DataMember]
        public string FAMILY { get; set; }

        [DataMember]
        public string INTRODUCER { get; set; }

        [DataMember]
        public string MODIFYBY { get; set; }

        [DataMember]
        public string NARRATION { get; set; }

        [DataMember]
        public string PRODUCT { get; set; }

        [DataMember]
        public string RELATIONSHIP { get; set; }

        [DataMember]
        public string SERIESCODE { get; set; }

        [DataMember]
        public string SUBCODE { get; set; }

        [DataMember]
        public string SUBFAMILY { get; set; }

        [DataMember]
        public string TEAMLEADER { get; set; }

        [DataMember]
        public string TERMINAL { get; set; }

        [DataMember]
        public string UTRNUMBER { get; set; }

        [DataMember]
        public string VDEBIT { get; set; }
    }
}

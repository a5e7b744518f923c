/*
 * Bundles the inputs for an import as one data contract: a file name, exchange and series codes,
 * four narration lines, a voucher number and date, the CGST, IGST, SGST and UGST strings, an
 * option code and an int setting.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class JvImportparam
    {
        [DataMember]
        public string CFileName { get; set; }

        [DataMember]
        public string cExchCode { get; set; }

        [DataMember]
        public string cInterestAcc { get; set; }

        [DataMember]
        public string cNarration1 { get; set; }

        [DataMember]
        public string cNarration2 { get; set; }

        [DataMember]
        public string cNarration3 { get; set; }

        [DataMember]
        public string cNarration4 { get; set; }

        [DataMember]
        public string cSeriesCode { get; set; }

        [DataMember]
        public string cVoucherNumber { get; set; }

        /// <summary>
        /// A non-nullable DateTime, so an unset date reaches the receiver as DateTime.MinValue
        /// rather than null.
        /// </summary>
        [DataMember]
        public DateTime dVoucherDate { get; set; }

        [DataMember]
        public string CGST { get; set; }

        [DataMember]
        public string IGST { get; set; }

        [DataMember]
        public string SGST { get; set; }

        [DataMember]
        public string UGST { get; set; }

        [DataMember]
        public string cOption { get; set; }

        /// <summary>
        /// The only int member; it is 0 when unset, so a sent 0 cannot be told apart from a missing
        /// value.
        /// </summary>
        [DataMember]
        public int nAplyCGST { get; set; }
    }
}

/*
 * Holds one entry row as a data contract with two int members, NBANKRECO and NOLDBANKRECO, and
 * strings for the account, flags, voucher and entry numbers, dates, amounts and a selection
 * marker.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MannualBankReco
    {
        [DataMember]
        public int NBANKRECO { get; set; }

        [DataMember]
        public int NOLDBANKRECO { get; set; }

        [DataMember]
        public string CACCOUNTNAME { get; set; }

        [DataMember]
        public string CDRCR { get; set; }

        [DataMember]
        public string CENTRYPASSED { get; set; }

        [DataMember]
        public string CMAKERCHEQUER { get; set; }

        [DataMember]
        public string CVOUCHERNUMBER { get; set; }

        [DataMember]
        public string DREALIZEDDATE { get; set; }

        [DataMember]
        public string DTRANSACTIONDATE { get; set; }

        /// <summary>
        /// The entry number and both amounts are strings, so totals need parsing, and the reader
        /// must cope with empty or null values.
        /// </summary>
        [DataMember]
        public string NENTRYNUMBER { get; set; }

        [DataMember]
        public string NPAYMENTAMOUNT { get; set; }

        [DataMember]
        public string NRECEIPTAMOUNT { get; set; }

        /// <summary>
        /// isSelected is a string, not a bool, so its accepted values are not fixed here.
        /// </summary>
        [DataMember]
        public string isSelected { get; set; }
    }
}

/*
 * Describes one reconciliation entry with plain auto-properties and no change handling. It holds
 * the voucher and cheque numbers, a date, credit and debit amounts, the current and previous
 * bank-reco values, and selection, enabled and modified flags.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class AutoBankReconcilation
    {
        [DataMember]
        public double nCreditamt { get; set; }

        /// <summary>
        /// nDebitamt is an int while nCreditamt is a double, so a debit stored here holds only
        /// whole numbers.
        /// </summary>
        [DataMember]
        public int nDebitamt { get; set; }

        [DataMember]
        public double nEntrynumber { get; set; }

        [DataMember]
        public bool isSelected { get; set; }

        [DataMember]
        public string rowData { get; set; }

        [DataMember]
        public bool isEnabled { get; set; }

        [DataMember]
        public double nBankreco { get; set; }

        [DataMember]
        public DateTime transactionDate { get; set; }

        [DataMember]
        public string cVouchernumber { get; set; }

        [DataMember]
        public string rowStatus { get; set; }

        [DataMember]
        public bool RecordModified { get; set; }

        [DataMember]
        public string chequeNumber { get; set; }

        [DataMember]
        public double nOldBankreco { get; set; }
    }
}

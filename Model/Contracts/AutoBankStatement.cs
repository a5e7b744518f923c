/*
 * Describes one statement entry as plain auto-properties: entry and voucher numbers, cheque
 * number, date, credit and debit amounts, current and previous bank-reco values, and row flags.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class AutoBankStatement
    {
        [DataMember]
        public int nEntrynumber { get; set; }

        [DataMember]
        public string cVouchernumber { get; set; }

        [DataMember]
        public bool isSelected { get; set; }

        /// <summary>
        /// Credit is a double and debit is a decimal, so C# needs an explicit conversion before the
        /// two can be added or compared.
        /// </summary>
        [DataMember]
        public double nCreditamount { get; set; }

        [DataMember]
        public decimal nDebitamount { get; set; }

        [DataMember]
        public DateTime transactionDate { get; set; }

        [DataMember]
        public double nBankreco { get; set; }

        [DataMember]
        public string rowStatus { get; set; }

        [DataMember]
        public string cChequeno { get; set; }

        [DataMember]
        public bool RecordModified { get; set; }

        [DataMember]
        public string rowData { get; set; }

        [DataMember]
        public bool isEnabled { get; set; }

        [DataMember]
        public double nOldBankreco { get; set; }
    }
}

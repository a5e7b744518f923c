/*
 * One statement row held as a serializable record. It carries text identifiers, credit, debit and
 * final amounts as doubles, and two dates stored differently. No amount is computed here: FinalAmt
 * is stored as given and is not derived from CrAmt and DrAmt.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FinancialStatementEntity
    {
        [DataMember]
        public string Voucher { get; set; }

        [DataMember]
        public string ExchangeName { get; set; }

        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string Settlement { get; set; }

        [DataMember]
        public string BookTypeCode { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public double CrAmt { get; set; }

        [DataMember]
        public double DrAmt { get; set; }

        [DataMember]
        public string SpecialString { get; set; }

        [DataMember]
        public int BankReco { get; set; }

        [DataMember]
        public double FinalAmt { get; set; }

        /// <summary>
        /// Text, so its format is whatever the producer writes, whereas EntryDate carries a typed
        /// DateTime.
        /// </summary>
        [DataMember]
        public string TransactionDate { get; set; }

        [DataMember]
        public DateTime EntryDate { get; set; }

        [DataMember]
        public int Product { get; set; }
    }
}

/*
 * Data contract holding several int switches, three non-nullable dates, exchange and book-type
 * strings, settlement and batch numbers, and a double Fluctuation. The int switches accept any
 * int; nothing here limits them to 0 and 1. A date that is not set is DateTime.MinValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModOfflineOrderEntry
    {
        [DataMember]
        public int IgnoreFirmNumber { get; set; }

        [DataMember]
        public int IgnoreSpanMargin { get; set; }

        [DataMember]
        public int IncludeMarginStock { get; set; }

        [DataMember]
        public int ExportFile { get; set; }

        /// <summary>
        /// TriggerPrice and tradedPrice are ints, so they hold only whole values; Fluctuation is
        /// the only member that can hold a fraction.
        /// </summary>
        [DataMember]
        public int TriggerPrice { get; set; }

        [DataMember]
        public DateTime TransactionDate { get; set; }

        [DataMember]
        public string Exchcode { get; set; }

        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public DateTime FinancialDate { get; set; }

        [DataMember]
        public int Settlement { get; set; }

        [DataMember]
        public int BatchNumber { get; set; }

        [DataMember]
        public double Fluctuation { get; set; }

        [DataMember]
        public DateTime POADate { get; set; }

        [DataMember]
        public int tradedPrice { get; set; }
    }
}

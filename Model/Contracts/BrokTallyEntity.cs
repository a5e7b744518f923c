/*
 * Data contract for one row of tally figures: exchange, settlement, book-type and sort strings
 * with credit and debit amounts as doubles.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BrokTallyEntity
    {
        [DataMember]
        public string ExchangeName { get; set; }

        [DataMember]
        public string Settlement { get; set; }

        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string BookTypeCode { get; set; }

        /// <summary>
        /// CrAmt and DrAmt are doubles, so decimal amounts are held only approximately in binary
        /// floating point.
        /// </summary>
        [DataMember]
        public double CrAmt { get; set; }

        [DataMember]
        public double DrAmt { get; set; }

        [DataMember]
        public string SortOrder { get; set; }
    }
}

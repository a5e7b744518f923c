/*
 * Carries one row of mixed data: string codes, five int counters and a DateTime. Because none of
 * these is nullable, an int absent from incoming data reads as 0 and a missing tdPayoutDate reads
 * as DateTime.MinValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ShortageAllocation
    {
        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string cExchcode { get; set; }

        [DataMember]
        public string cScripcode { get; set; }

        [DataMember]
        public string CTERMCODE { get; set; }

        [DataMember]
        public int MisMatch { get; set; }

        [DataMember]
        public int nIntBuy { get; set; }

        [DataMember]
        public int nIntSell { get; set; }

        [DataMember]
        public int nMarketBuy { get; set; }

        [DataMember]
        public int nMarketsell { get; set; }

        [DataMember]
        public string nVallan { get; set; }

        [DataMember]
        public string ProductCode { get; set; }

        [DataMember]
        public string ScripName { get; set; }

        /// <summary>
        /// Not nullable, so an unset tdPayoutDate cannot be told apart from a real
        /// DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime tdPayoutDate { get; set; }
    }
}

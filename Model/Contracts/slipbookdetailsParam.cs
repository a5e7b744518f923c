/*
 * Serializable parameters for one slip book: type, exchange, firm, prefix, book identifiers, an
 * action code, a slip-number range, and page and usage counts.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class slipbookdetailsParam
    {
        [DataMember]
        public string icbooktype { get; set; }

        [DataMember]
        public string icexchcode { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icprefix { get; set; }

        [DataMember]
        public string icslipbook { get; set; }

        [DataMember]
        public string icuact { get; set; }

        /// <summary>
        /// The numbering fields are long while inused is int, and nothing here keeps
        /// instartslipnumber at or below inendslipnumber.
        /// </summary>
        [DataMember]
        public long inbooknumber { get; set; }

        [DataMember]
        public long inendslipnumber { get; set; }

        [DataMember]
        public long inentriesallowed { get; set; }

        [DataMember]
        public long instartslipnumber { get; set; }

        [DataMember]
        public long intotalpages { get; set; }

        [DataMember]
        public int inused { get; set; }
    }
}

/*
 * Row shape for a summary result: string codes and status, two decimal amounts and a transaction
 * date, all serializable auto-properties.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BankrecoSummarySC
    {
        [DataMember]
        public string CCMCCCODE { get; set; }

        [DataMember]
        public string COLL { get; set; }

        [DataMember]
        public string CTERMCODE { get; set; }

        [DataMember]
        public string Status { get; set; }

        /// <summary>
        /// The amounts are decimal, so they keep exact base-10 values through serialization rather
        /// than binary floating-point approximations.
        /// </summary>
        [DataMember]
        public decimal NFUNDTOTRF { get; set; }

        [DataMember]
        public decimal NFUNDTOWITHDRAW { get; set; }

        [DataMember]
        public DateTime dTranDate { get; set; }
    }
}

/*
 * Parameters for a transfer request: book type, exchange code, sattlementNo, transfer date and
 * reason.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class TransferParam
    {
        [DataMember]
        public string bookType { get; set; }

        [DataMember]
        public string exchangeCode { get; set; }

        [DataMember]
        public string sattlementNo { get; set; }

        /// <summary>
        /// Non-nullable, so an unset transfer date arrives as DateTime.MinValue rather than null.
        /// </summary>
        [DataMember]
        public DateTime transferDate { get; set; }

        [DataMember]
        public string transferReason { get; set; }
    }
}

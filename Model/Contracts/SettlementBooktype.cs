/*
 * Carries group, code, book type, exchange and symbol strings with an int NSelect.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SettlementBooktype
    {
        [DataMember]
        public string GroupCode { get; set; }

        [DataMember]
        public string Code { get; set; }

        [DataMember]
        public string BookType { get; set; }

        /// <summary>
        /// NSelect is an int rather than a bool, so any integer can arrive, and it is 0 when unset.
        /// </summary>
        [DataMember]
        public int NSelect { get; set; }

        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public string Symbol { get; set; }
    }
}

/*
 * Data contract of four strings: BookType, Exchcode, SettleIn and Settlement, each serialized
 * under its own name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SCSettlementDetails
    {
        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string Exchcode { get; set; }

        [DataMember]
        public string SettleIn { get; set; }

        [DataMember]
        public string Settlement { get; set; }
    }
}

/*
 * Carries a RowState string and three int amounts as one data contract. Each amount reads as 0
 * when absent and cannot hold fractions.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModAutoPayVoucher
    {
        [DataMember]
        public string RowState { get; set; }

        [DataMember]
        public int NVOUAMOUNT { get; set; }

        [DataMember]
        public int NVOUAMOUNTACTUAL { get; set; }

        [DataMember]
        public int NAPPROVEDADHOC { get; set; }
    }
}

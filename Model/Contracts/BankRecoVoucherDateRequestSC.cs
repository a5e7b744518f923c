/*
 * Holds a from/to pair of transaction dates as a serializable request; nothing here checks one
 * against the other.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BankRecoVoucherDateRequestSC
    {
        [DataMember]
        public DateTime TransDateFrom { get; set; }

        [DataMember]
        public DateTime TransDateTo { get; set; }
    }
}

/*
 * Carries two decimal figures, NFINALPROLOSS and NTOTALAMOUNT, both 0 until set, as a data
 * contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ArbitrageSummEntity
    {
        [DataMember]
        public decimal NFINALPROLOSS { get; set; }

        [DataMember]
        public decimal NTOTALAMOUNT { get; set; }
    }
}

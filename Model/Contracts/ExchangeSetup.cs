/*
 * Serializable record of two strings and nBatchNumber, an int that reads as 0 when never assigned.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExchangeSetup
    {
        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string CSEBIREGISTRATIONNUMBER { get; set; }

        [DataMember]
        public int nBatchNumber { get; set; }
    }
}

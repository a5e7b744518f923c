/*
 * Holds NBORROWEDFUND and NPLEDGEAMOUNT as strings, so no numeric conversion happens during
 * deserialization.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getBorrowedFund
    {
        [DataMember]
        public string NBORROWEDFUND { get; set; }

        [DataMember]
        public string NPLEDGEAMOUNT { get; set; }
    }
}

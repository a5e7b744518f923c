/*
 * Holds a CBOOKTYPECODE with DSTARTDATE and DENDDATE; nothing here checks that DSTARTDATE is not
 * after DENDDATE.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SettleDateSc
    {
        [DataMember]
        public DateTime DSTARTDATE { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public DateTime DENDDATE { get; set; }
    }
}

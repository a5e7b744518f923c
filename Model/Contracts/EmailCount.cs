/*
 * Pairs a Status string with an int Count, which reads 0 when unset.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class EmailCount
    {
        [DataMember]
        public int Count { get; set; }

        [DataMember]
        public string Status { get; set; }
    }
}

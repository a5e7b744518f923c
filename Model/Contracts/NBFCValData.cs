/*
 * Pairs a selection flag with an int factor, which read as false and 0 when absent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class NBFCValData
    {
        [DataMember]
        public bool isSelected { get; set; }

        [DataMember]
        public int inValFactor { get; set; }
    }
}

/*
 * Holds one double, NNETVALUE, for serialization; it is 0 when a sender leaves it unset.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SebiMTFSC
    {
        [DataMember]
        public double NNETVALUE { get; set; }
    }
}

/*
 * Wraps a single double FINCLOSE value for WCF transport; it reads as 0 when absent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getBankrecostatementSC3
    {
        [DataMember]
        public double FINCLOSE { get; set; }
    }
}

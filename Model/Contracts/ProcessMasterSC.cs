/*
 * Holds eight double values as one data contract. Being doubles, they cannot be null; an absent
 * member deserializes as 0, and fractional amounts carry binary floating-point rounding.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ProcessMasterSC
    {
        [DataMember]
        public double lnadddebitper { get; set; }

        [DataMember]
        public double lnaddinterper { get; set; }

        [DataMember]
        public double lnaddspanper { get; set; }

        [DataMember]
        public double lnaddstockper { get; set; }

        [DataMember]
        public double lnminleg { get; set; }

        [DataMember]
        public double lnnetmarbhaircut { get; set; }

        [DataMember]
        public double lnnetmargin { get; set; }

        [DataMember]
        public double lnossaleper { get; set; }
    }
}

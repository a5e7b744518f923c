/*
 * Data contract keyed by a client code string with three integer counts; an unset count serializes
 * as 0, which looks the same as a real zero.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModNBFCControlSheetSC
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public int NSHORTDEMATSTK { get; set; }

        [DataMember]
        public int NSHORTPOASTOCK { get; set; }

        [DataMember]
        public int nReversecollateral { get; set; }
    }
}

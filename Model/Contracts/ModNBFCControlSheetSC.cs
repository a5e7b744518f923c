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
        public string NSHORTDEMATSTK { get; set; }

        [DataMember]
        public string NSHORTPOASTOCK { get; set; }

        [DataMember]
        public string nReversecollateral { get; set; }
    }
}

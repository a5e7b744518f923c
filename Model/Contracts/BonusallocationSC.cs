using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BonusallocationSC
    {
        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public string CISINCODE { get; set; }

        [DataMember]
        public int NENDRATIO { get; set; }

        [DataMember]
        public int NSTARTRATIO { get; set; }

        [DataMember]
        public string NValuationper { get; set; }
    }
}

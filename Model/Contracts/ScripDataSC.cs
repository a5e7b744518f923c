using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ScripDataSC
    {
        [DataMember]
        public string CALLOC { get; set; }

        [DataMember]
        public double NSTARTRATIO { get; set; }

        [DataMember]
        public DateTime tdValiduptodt { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public string CSYMBOL { get; set; }

        [DataMember]
        public double NENDRATIO { get; set; }

        [DataMember]
        public DateTime tdStartdt { get; set; }

        [DataMember]
        public string CISINCODE { get; set; }
    }
}

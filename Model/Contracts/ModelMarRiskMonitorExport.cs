using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModelMarRiskMonitorExport
    {
        [DataMember]
        public string NPRODUCTCODE { get; set; }

        [DataMember]
        public string cClientcode { get; set; }

        [DataMember]
        public string cTermcode { get; set; }

        [DataMember]
        public string nCashmargin { get; set; }

        [DataMember]
        public string nCollstocks { get; set; }

        [DataMember]
        public string nLedbal { get; set; }

        [DataMember]
        public string nNetmargin { get; set; }

        [DataMember]
        public string nUserdefinedNetmargin { get; set; }
    }
}

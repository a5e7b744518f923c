using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modInternalCloseOutparam
    {
        [DataMember]
        public string cCashsettlementfilter { get; set; }

        [DataMember]
        public string nDratleastavg { get; set; }

        [DataMember]
        public string nOnMarketRate { get; set; }

        [DataMember]
        public string Trasdt { get; set; }

        [DataMember]
        public string cmbCloseout { get; set; }

        [DataMember]
        public string Closeoutdt { get; set; }

        [DataMember]
        public string cInternalfilter { get; set; }
    }
}

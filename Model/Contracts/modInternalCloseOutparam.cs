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
        public int nDratleastavg { get; set; }

        [DataMember]
        public int nOnMarketRate { get; set; }

        [DataMember]
        public DateTime? Trasdt { get; set; }

        [DataMember]
        public string cmbCloseout { get; set; }

        [DataMember]
        public DateTime? Closeoutdt { get; set; }

        [DataMember]
        public string cInternalfilter { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ShortFallMasterSC
    {
        [DataMember]
        public string cChargeCode { get; set; }

        [DataMember]
        public string nCashPercent { get; set; }

        [DataMember]
        public string nCollatralPercent { get; set; }

        [DataMember]
        public string nIncludePOAStock { get; set; }
    }
}

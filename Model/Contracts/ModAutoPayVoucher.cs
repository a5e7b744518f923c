using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModAutoPayVoucher
    {
        [DataMember]
        public string RowState { get; set; }

        [DataMember]
        public string NVOUAMOUNT { get; set; }

        [DataMember]
        public string NVOUAMOUNTACTUAL { get; set; }

        [DataMember]
        public string NAPPROVEDADHOC { get; set; }
    }
}

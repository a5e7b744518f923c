using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BankRecoVoucherDateRequestSC
    {
        [DataMember]
        public string TransDateFrom { get; set; }

        [DataMember]
        public string TransDateTo { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModSebiFlushOut
    {
        [DataMember]
        public string nBatchnumber { get; set; }

        [DataMember]
        public string dTransactiondate { get; set; }

        [DataMember]
        public string dVoucherDate { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BuyInReversalparam
    {
        [DataMember]
        public string tnDratleastavg { get; set; }

        [DataMember]
        public string tnInterexchangebuy { get; set; }

        [DataMember]
        public string tnReversalTime { get; set; }

        [DataMember]
        public string tcEndTime { get; set; }

        [DataMember]
        public string tcStartTime { get; set; }

        [DataMember]
        public string tdReversaldate { get; set; }

        [DataMember]
        public string tdTransactiondate { get; set; }
    }
}

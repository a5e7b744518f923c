using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BuyInReversalparam
    {
        [DataMember]
        public int tnDratleastavg { get; set; }

        [DataMember]
        public int tnInterexchangebuy { get; set; }

        [DataMember]
        public int tnReversalTime { get; set; }

        [DataMember]
        public string tcEndTime { get; set; }

        [DataMember]
        public string tcStartTime { get; set; }

        [DataMember]
        public DateTime tdReversaldate { get; set; }

        [DataMember]
        public DateTime tdTransactiondate { get; set; }
    }
}

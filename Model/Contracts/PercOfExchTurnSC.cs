using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PercOfExchTurnSC
    {
        [DataMember]
        public string DELPERC { get; set; }

        [DataMember]
        public string TRDPERC { get; set; }
    }
}

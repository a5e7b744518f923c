using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PercOfExchTurnSC
    {
        [DataMember]
        public double DELPERC { get; set; }

        [DataMember]
        public double TRDPERC { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class LiquidBeesSc
    {
        [DataMember]
        public string cBENdpid { get; set; }

        [DataMember]
        public string cBENname { get; set; }

        [DataMember]
        public string cBendpcode { get; set; }

        [DataMember]
        public string dBenPosdt { get; set; }

        [DataMember]
        public string dDivdate { get; set; }

        [DataMember]
        public string nBenpos { get; set; }

        [DataMember]
        public string nDivrate { get; set; }
    }
}

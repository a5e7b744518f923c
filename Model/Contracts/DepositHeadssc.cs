using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DepositHeadssc
    {
        [DataMember]
        public string Deposithead { get; set; }

        [DataMember]
        public int Depositheadindex { get; set; }
    }
}

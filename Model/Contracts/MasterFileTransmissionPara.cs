/*
 * Groups three string parameters into one data contract, so the receiver must parse any flag or
 * number they hold.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MasterFileTransmissionPara
    {
        [DataMember]
        public string icchecktransmission { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }
    }
}

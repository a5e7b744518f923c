/*
 * Data contract of seven strings for each client: code, name, branch code, mobile, a special
 * message, SMS text, and a CSENDSMS flag kept as text, so the values it accepts are not fixed
 * here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModSegmentClosure
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CSPECIALMESSAGE { get; set; }

        [DataMember]
        public string CMOBILE1 { get; set; }

        [DataMember]
        public string CSMSMESSAGE { get; set; }

        [DataMember]
        public string CBRCODE { get; set; }

        [DataMember]
        public string CSENDSMS { get; set; }
    }
}

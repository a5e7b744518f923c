/*
 * Holds CMOBILE, CSMSMESSAGE, ACTIVE, CLIENTNAME and CLIENTOCODE as five strings in one data
 * contract, so ACTIVE is text rather than a bool.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModBentoClientSC
    {
        [DataMember]
        public string CMOBILE { get; set; }

        [DataMember]
        public string CSMSMESSAGE { get; set; }

        [DataMember]
        public string ACTIVE { get; set; }

        [DataMember]
        public string CLIENTNAME { get; set; }

        [DataMember]
        public string CLIENTOCODE { get; set; }
    }
}

/*
 * Serializable data contract holding two string values; only properties marked DataMember are
 * serialized.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BenMaster
    {
        [DataMember]
        public string BenDPCode { get; set; }

        [DataMember]
        public string BenDPID { get; set; }
    }
}

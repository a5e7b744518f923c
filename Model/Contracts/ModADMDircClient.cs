/*
 * Carries a client name together with the CDPCODE and CDPID strings as one data contract, each
 * member sent under its property name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModADMDircClient
    {
        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CDPCODE { get; set; }

        [DataMember]
        public string CDPID { get; set; }
    }
}

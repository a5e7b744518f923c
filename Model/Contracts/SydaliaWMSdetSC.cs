/*
 * Data contract holding two strings and one bool, CHANGEFLAG; the bool reads back as false
 * whenever an incoming message omits it.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SydaliaWMSdetSC
    {
        [DataMember]
        public string CWMSFLAG { get; set; }

        [DataMember]
        public bool CHANGEFLAG { get; set; }

        [DataMember]
        public string CCLIDPCODE { get; set; }
    }
}

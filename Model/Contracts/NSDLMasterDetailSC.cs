/*
 * Holds two strings, Nsdpid and Nsdpcode. Both are null unless set in code or present in the
 * payload.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class NSDLMasterDetailSC
    {
        [DataMember]
        public string Nsdpid { get; set; }

        [DataMember]
        public string Nsdpcode { get; set; }
    }
}

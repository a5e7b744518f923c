/*
 * Groups seven lowercase string members as a data contract. DataContractSerializer matches member
 * names case-sensitively, so a sender must use icclientcode exactly as spelled, not ICCLIENTCODE.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DirectClientMParam
    {
        [DataMember]
        public string icclientcode { get; set; }

        [DataMember]
        public string icclientname { get; set; }

        [DataMember]
        public string icdpcode { get; set; }

        [DataMember]
        public string icdpid { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icmainclientcode { get; set; }

        [DataMember]
        public string icuseraction { get; set; }
    }
}

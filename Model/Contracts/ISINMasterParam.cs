/*
 * Carries seven lower-case string inputs, serialized under those exact names. icnewisincode and
 * icisincode are separate values, and icuseraction is free text with no allowed values defined
 * here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ISINMasterParam
    {
        [DataMember]
        public string icisincode { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icisindefault { get; set; }

        [DataMember]
        public string icisintype { get; set; }

        [DataMember]
        public string icnewisincode { get; set; }

        [DataMember]
        public string icscripcode { get; set; }

        [DataMember]
        public string icuseraction { get; set; }
    }
}

/*
 * Represents one configuration key and value, with modification and action strings and an integer
 * software type. It lives in Model.SystemSupport rather than Model, so callers need that
 * namespace.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model.SystemSupport
{
    [DataContract]
    public class modAppWebConfig
    {
        [DataMember]
        public string cValue { get; set; }

        [DataMember]
        public string cKey { get; set; }

        [DataMember]
        public string cIsModified { get; set; }

        [DataMember]
        public string cAction { get; set; }

        [DataMember]
        public int nSoftwareType { get; set; }
    }
}

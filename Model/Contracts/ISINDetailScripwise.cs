/*
 * Carries a code and a default marker, both strings; the marker is not a bool.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ISINDetailScripwise
    {
        [DataMember]
        public string cISINCode { get; set; }

        [DataMember]
        public string cISINDefault { get; set; }
    }
}

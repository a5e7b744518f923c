/*
 * cstate and cState are two distinct members, because both C# names and data contract names are
 * case-sensitive.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class StateSC
    {
        [DataMember]
        public string cstate { get; set; }

        [DataMember]
        public string cState { get; set; }
    }
}

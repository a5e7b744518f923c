/*
 * Four values serialized by name through EnumMember; NONE is 0, which makes it the default.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public enum SignatureType
    {
        [EnumMember]
        NONE,
        [EnumMember]
        Both,
        [EnumMember]
        Organization,
        [EnumMember]
        Personal
    }
}

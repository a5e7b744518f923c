/*
 * Four option names exposed as a data contract enum; only values marked EnumMember serialize, and
 * they travel by name rather than number.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public enum enmOptionNames
    {
        [EnumMember]
        NRICREDITFUNDS,
        [EnumMember]
        NRIEXCESSFUND,
        [EnumMember]
        QFICREDITDETAILS,
        [EnumMember]
        QFIEXCESSFUND
    }
}

/*
 * Serializable severity kind; every member carries EnumMember, so values travel by name, and the
 * default value is Error.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public enum ExceptionType
    {
        [EnumMember]
        Error,
        [EnumMember]
        Information,
        [EnumMember]
        Validation,
        [EnumMember]
        Warning
    }
}

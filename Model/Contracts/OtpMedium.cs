/*
 * Lists three serializable choices with implicit values Mobile 0, Both 1 and Email 2; EnumMember
 * makes each one travel by its name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public enum OtpMedium
    {
        [EnumMember]
        Mobile,
        [EnumMember]
        Both,
        [EnumMember]
        Email
    }
}

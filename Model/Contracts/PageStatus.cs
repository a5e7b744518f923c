using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public enum PageStatus
    {
        [EnumMember] UnChecked,
        [EnumMember] Loading,
        [EnumMember] Loaded,
        [EnumMember] ERROR,
        [EnumMember] Idel,
        [EnumMember] InComplete
    }
}

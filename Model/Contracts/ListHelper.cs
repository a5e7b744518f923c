using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public enum ListHelper
    {
        [EnumMember] copy,
        [EnumMember] copyObject,
        [EnumMember] copyListObject
    }
}

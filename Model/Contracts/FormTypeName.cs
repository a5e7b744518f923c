using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public enum FormTypeName
    {
        [EnumMember] Scrip,
        [EnumMember] BrIntFamily,
        [EnumMember] BrIntBranch,
        [EnumMember] ClientName,
        [EnumMember] ScripWise,
        [EnumMember] ClientWise
    }
}

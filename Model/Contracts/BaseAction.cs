/*
 * Declares four action kinds, each marked [EnumMember] so it serializes by member name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public enum BaseAction
    {
        /// <summary>
        /// Underlying values follow declaration order, so Log is 0 and OptHistory is 3, and
        /// inserting a member shifts every later number.
        /// </summary>
        [EnumMember]
        Log,
        [EnumMember]
        AttachmentListAdd,
        [EnumMember]
        ExcelOutPut,
        [EnumMember]
        OptHistory
    }
}

/*
 * Enumeration of criteria values, each marked EnumMember so that it is serialized by name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public enum ClientCriteria
    {
        /// <summary>
        /// No explicit numbers are given, so Dealer is 0 and the default value, None is 5, All is 6
        /// and Subfamily is 9; reordering changes these integers but not the serialized names.
        /// </summary>
        [EnumMember]
        Dealer,
        [EnumMember]
        Family,
        [EnumMember]
        Introducer,
        [EnumMember]
        OOWNCODE,
        [EnumMember]
        SubGroup,
        [EnumMember]
        None,
        [EnumMember]
        All,
        [EnumMember]
        Code,
        [EnumMember]
        Sub,
        [EnumMember]
        Subfamily
    }
}

/*
 * Serializable parameters: a FromDate and ToDate, both non-nullable and DateTime.MinValue when
 * unset, and a ComboSelct string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modInspOfBooksparam
    {
        [DataMember]
        public DateTime FromDate { get; set; }

        [DataMember]
        public DateTime ToDate { get; set; }

        [DataMember]
        public string ComboSelct { get; set; }
    }
}

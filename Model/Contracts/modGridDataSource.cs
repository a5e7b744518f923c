/*
 * Serializable grid row with generic columns named by type and index: three strings and one
 * non-nullable date.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modGridDataSource
    {
        [DataMember]
        public string CSTRING_25 { get; set; }

        [DataMember]
        public DateTime DDATE_0 { get; set; }

        [DataMember]
        public string CSTRING_0 { get; set; }

        [DataMember]
        public string CSTRING_28 { get; set; }
    }
}

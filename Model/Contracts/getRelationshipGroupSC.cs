/*
 * Pairs CRelationshipname with CRelationshipcode as two serializable strings that default to null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getRelationshipGroupSC
    {
        [DataMember]
        public string CRelationshipname { get; set; }

        [DataMember]
        public string CRelationshipcode { get; set; }
    }
}

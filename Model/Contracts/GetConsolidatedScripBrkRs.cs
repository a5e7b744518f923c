/*
 * Carries a single string value, STR1, as its only serialized member.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetConsolidatedScripBrkRs
    {
        [DataMember]
        public string STR1 { get; set; }
    }
}

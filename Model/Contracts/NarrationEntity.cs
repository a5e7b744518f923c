/*
 * Holds a narration code and four narration text lines as plain strings. Lines that are never set
 * stay null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class NarrationEntity
    {
        [DataMember]
        public string Narration1 { get; set; }

        [DataMember]
        public string Narration2 { get; set; }

        [DataMember]
        public string Narration3 { get; set; }

        [DataMember]
        public string Narration4 { get; set; }

        [DataMember]
        public string NarrationCode { get; set; }
    }
}

/*
 * Serializable row holding a firm number, a selection flag, four numbered narration strings and a
 * narration code. The narrations are separate members, not a list, so adding a fifth means adding
 * a new property.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class InterestCalcSC
    {
        [DataMember]
        public string CFIRMNUM { get; set; }

        [DataMember]
        public bool NSELECT { get; set; }

        [DataMember]
        public string CNARRATION1 { get; set; }

        [DataMember]
        public string CNARRATION2 { get; set; }

        [DataMember]
        public string CNARRATION3 { get; set; }

        [DataMember]
        public string CNARRATION4 { get; set; }

        [DataMember]
        public string CNARRCODE { get; set; }
    }
}

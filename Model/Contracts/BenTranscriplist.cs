/*
 * Pairs a scrip code and name with a selection bool as one serializable row; NSelect stays false
 * unless it is set.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BenTranscriplist
    {
        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public bool NSelect { get; set; }
    }
}

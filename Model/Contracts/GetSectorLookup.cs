/*
 * Serializable data contract pairing two strings, NSECTOR and CSECTOR; NSECTOR is text, not a
 * number.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetSectorLookup
    {
        [DataMember]
        public string NSECTOR { get; set; }

        [DataMember]
        public string CSECTOR { get; set; }
    }
}

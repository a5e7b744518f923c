/*
 * Pairs a document's bytes with a string value member and a string display member, all three
 * serialized as data members.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modIpvDocument
    {
        [DataMember]
        public string StringValueMember { get; set; }

        [DataMember]
        public byte[] DocumentByte { get; set; }

        [DataMember]
        public string StringDisplayMember { get; set; }
    }
}

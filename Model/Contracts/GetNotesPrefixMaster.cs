/*
 * Serializable data contract with two strings and an int row number; the int reads as 0 when its
 * element is absent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetNotesPrefixMaster
    {
        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public int NROWNUMBER { get; set; }
    }
}

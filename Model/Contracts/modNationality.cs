/*
 * Holds a state code and a ReadOnly value, both as strings, serialized as data members.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modNationality
    {
        [DataMember]
        public string CSTATE { get; set; }

        [DataMember]
        public string ReadOnly { get; set; }
    }
}

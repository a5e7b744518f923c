/*
 * Carries three string members, Dbl1, Dbl2 and Str2, as a data contract, so every value travels as
 * text.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PersonalBalGrid
    {
        [DataMember]
        public string Dbl1 { get; set; }

        [DataMember]
        public string Dbl2 { get; set; }

        [DataMember]
        public string Str2 { get; set; }
    }
}

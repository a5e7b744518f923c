/*
 * Pairs a scrip code with an integer NSelect that defaults to zero when unset.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class instsumscriplist
    {
        [DataMember]
        public string SCRIPCODE { get; set; }

        [DataMember]
        public int NSelect { get; set; }
    }
}

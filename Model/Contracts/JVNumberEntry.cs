/*
 * Pairs JVDate with the JVNumber string and an int Number. An unset date stays DateTime.MinValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class JVNumberEntry
    {
        [DataMember]
        public DateTime JVDate { get; set; }

        [DataMember]
        public string JVNumber { get; set; }

        [DataMember]
        public int Number { get; set; }
    }
}

/*
 * Holds one category row as three text members, the benefit ceiling included, so any numeric use
 * needs parsing by the reader.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PoacategorySC
    {
        [DataMember]
        public string CCATEGORYNAME { get; set; }

        [DataMember]
        public string CCATEGORYCODE { get; set; }

        [DataMember]
        public string NMAXPOABENEFIT { get; set; }
    }
}

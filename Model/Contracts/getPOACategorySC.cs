/*
 * Data contract pairing a CPoacategorycode with its CPoacategoryname, both plain strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getPOACategorySC
    {
        [DataMember]
        public string CPoacategorycode { get; set; }

        [DataMember]
        public string CPoacategoryname { get; set; }
    }
}

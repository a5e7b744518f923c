/*
 * Defines a data contract pairing a family code with its family name, both strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getFIIFamilyMaster
    {
        [DataMember]
        public string FAMILYNAME { get; set; }

        [DataMember]
        public string FAMILYCODE { get; set; }
    }
}

/*
 * Data contract pairing two strings, CCATEGORY and CBROKCODE, both serialized under their property
 * names.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BrokCode
    {
        [DataMember]
        public string CCATEGORY { get; set; }

        [DataMember]
        public string CBROKCODE { get; set; }
    }
}

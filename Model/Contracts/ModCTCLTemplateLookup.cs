/*
 * Pairs an ISINCODE string with a SCRIPNAME string in one data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModCTCLTemplateLookup
    {
        [DataMember]
        public string ISINCODE { get; set; }

        [DataMember]
        public string SCRIPNAME { get; set; }
    }
}

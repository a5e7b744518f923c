using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class InstitutionalParameterSC
    {
        [DataMember]
        public string IsReadOnly { get; set; }

        [DataMember]
        public string InstPageBreak { get; set; }

        [DataMember]
        public string Nmarginalclient { get; set; }
    }
}

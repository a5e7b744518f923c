using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class RoleMasterSC
    {
        [DataMember]
        public string ROLEFLAG { get; set; }

        [DataMember]
        public string NMENUINDEX { get; set; }

        [DataMember]
        public string NROLEINDEX { get; set; }
    }
}

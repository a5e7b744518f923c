using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getCityStateLookupSC
    {
        [DataMember]
        public string Cstate { get; set; }

        [DataMember]
        public string Ccountry { get; set; }

        [DataMember]
        public string Oid { get; set; }

        [DataMember]
        public string ParentOid { get; set; }

        [DataMember]
        public string CstateCode { get; set; }

        [DataMember]
        public string Ccity { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getKraCityStateLookupSC
    {
        [DataMember]
        public string Ccountry { get; set; }

        [DataMember]
        public string Cdescription { get; set; }
    }
}

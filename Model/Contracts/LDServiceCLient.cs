using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class LDServiceCLient
    {
        [DataMember]
        public string getUDSAdhocCompleted { get; set; }

        [DataMember]
        public string setSebiMtfCompleted { get; set; }

        [DataMember]
        public string setSebiMtfSqrOffCompleted { get; set; }
    }
}

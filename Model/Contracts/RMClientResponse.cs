using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class RMClientResponse
    {
        [DataMember]
        public string NSelect { get; set; }

        [DataMember]
        public string CSTATUS { get; set; }

        [DataMember]
        public string CSENDERMESSAGE { get; set; }

        [DataMember]
        public string DRETURNDATE { get; set; }

        [DataMember]
        public string PRETURNIMAGE { get; set; }

        [DataMember]
        public string PSENDERIMAGE { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class RMClientResponse
    {
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string CSTATUS { get; set; }

        [DataMember]
        public string CSENDERMESSAGE { get; set; }

        [DataMember]
        public DateTime DRETURNDATE { get; set; }

        [DataMember]
        public byte[] PRETURNIMAGE { get; set; }

        [DataMember]
        public byte[] PSENDERIMAGE { get; set; }
    }
}

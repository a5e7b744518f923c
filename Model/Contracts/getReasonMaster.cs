using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getReasonMaster
    {
        [DataMember]
        public string cReasonCode { get; set; }

        [DataMember]
        public string cReasonName { get; set; }
    }
}

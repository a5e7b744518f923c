using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class LoginMessageMaster
    {
        [DataMember]
        public string LoginMessage { get; set; }

        [DataMember]
        public string tdEnddt { get; set; }

        [DataMember]
        public string tdStartdt { get; set; }

        [DataMember]
        public string cLoginmessageFor { get; set; }
    }
}

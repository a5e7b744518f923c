using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model.Login
{
    [DataContract]
    public class modUserConfig
    {
        [DataMember]
        public string Key { get; set; }

        [DataMember]
        public string Value { get; set; }
    }
}

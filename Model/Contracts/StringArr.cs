using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class StringArr
    {
        [DataMember]
        public string strArr { get; set; }

        [DataMember]
        public string IntArr { get; set; }

        [DataMember]
        public string doublearr { get; set; }
    }
}

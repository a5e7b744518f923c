using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MyData
    {
        [DataMember]
        public string VALUEMEMBER { get; set; }

        [DataMember]
        public string ENABLE { get; set; }

        [DataMember]
        public string DISPLAYMEMBER { get; set; }

        [DataMember]
        public string ISFOREGROUND { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ListContainerObj
    {
        [DataMember]
        public string Count { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class NBFCValData
    {
        [DataMember]
        public string isSelected { get; set; }

        [DataMember]
        public string inValFactor { get; set; }
    }
}

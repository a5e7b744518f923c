using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GroupSeparator
    {
        [DataMember]
        public string Height { get; set; }

        [DataMember]
        public string VerticalAlignment { get; set; }
    }
}

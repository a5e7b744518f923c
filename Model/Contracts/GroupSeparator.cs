using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GroupSeparator
    {
        [DataMember]
        public int Height { get; set; }

        [DataMember]
        public object VerticalAlignment { get; set; }
    }
}

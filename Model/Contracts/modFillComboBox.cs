using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modFillComboBox
    {
        [DataMember]
        public string StringDisplayMember { get; set; }

        [DataMember]
        public string IntValueMember { get; set; }

        [DataMember]
        public string StringValueMember { get; set; }
    }
}

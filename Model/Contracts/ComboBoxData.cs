using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ComboBoxData
    {
        [DataMember]
        public string DisplayMember { get; set; }

        [DataMember]
        public string CValueMember { get; set; }

        [DataMember]
        public string AccountNumber { get; set; }

        [DataMember]
        public string CMSBank { get; set; }

        [DataMember]
        public string IsEnabled { get; set; }
    }
}

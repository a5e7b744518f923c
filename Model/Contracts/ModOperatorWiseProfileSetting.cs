using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModOperatorWiseProfileSetting
    {
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public string Settlement { get; set; }

        [DataMember]
        public string cemailaddress { get; set; }

        [DataMember]
        public string cEscclose { get; set; }

        [DataMember]
        public string cXbarclose { get; set; }
    }
}

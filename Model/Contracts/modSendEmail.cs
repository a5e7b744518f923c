using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modSendEmail
    {
        [DataMember]
        public string EndFindate { get; set; }

        [DataMember]
        public string Illiquiddate { get; set; }

        [DataMember]
        public string StrFindate { get; set; }

        [DataMember]
        public string dtemaildate { get; set; }

        [DataMember]
        public string dttilldate { get; set; }

        [DataMember]
        public string dttilldate2 { get; set; }

        [DataMember]
        public string dttransdate { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modSendEmail
    {
        [DataMember]
        public DateTime EndFindate { get; set; }

        [DataMember]
        public DateTime Illiquiddate { get; set; }

        [DataMember]
        public DateTime StrFindate { get; set; }

        [DataMember]
        public DateTime dtemaildate { get; set; }

        [DataMember]
        public DateTime dttilldate { get; set; }

        [DataMember]
        public DateTime dttilldate2 { get; set; }

        [DataMember]
        public DateTime dttransdate { get; set; }
    }
}

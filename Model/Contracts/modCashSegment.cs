using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modCashSegment
    {
        [DataMember]
        public string CBookType { get; set; }

        [DataMember]
        public string CExchCode { get; set; }

        [DataMember]
        public string NSETTLEMENT { get; set; }
    }
}

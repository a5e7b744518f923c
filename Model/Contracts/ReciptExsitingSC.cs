using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ReciptExsitingSC
    {
        [DataMember]
        public string NHOREPROCESS { get; set; }

        [DataMember]
        public string NREPROCESS { get; set; }
    }
}

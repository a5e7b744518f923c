using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ActualDematDataRpt
    {
        [DataMember]
        public string Parameters { get; set; }
    }
}

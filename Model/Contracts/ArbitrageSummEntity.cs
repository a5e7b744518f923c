using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ArbitrageSummEntity
    {
        [DataMember]
        public string NFINALPROLOSS { get; set; }

        [DataMember]
        public string NTOTALAMOUNT { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DerivativeMarket
    {
        [DataMember]
        public string Parameters { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ShareDematIOEntity
    {
        [DataMember]
        public string NNETFACTORVALUE { get; set; }

        [DataMember]
        public string NNETMARKETVALUE { get; set; }
    }
}

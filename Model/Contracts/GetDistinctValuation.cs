using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetDistinctValuation
    {
        [DataMember]
        public string HairCut { get; set; }

        [DataMember]
        public string ROWID { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetCommoditySpecificDetails
    {
        [DataMember]
        public string CSTAMPINRS { get; set; }

        [DataMember]
        public string NENDQTY { get; set; }

        [DataMember]
        public string NQTYMULTIPLE { get; set; }

        [DataMember]
        public string NSTAMPRATE { get; set; }

        [DataMember]
        public string NSTARTQTY { get; set; }
    }
}

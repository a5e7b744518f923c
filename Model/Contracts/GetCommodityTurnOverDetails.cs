using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetCommodityTurnOverDetails
    {
        [DataMember]
        public string CDELSTAMPINRS { get; set; }

        [DataMember]
        public string CSTAMPINRS { get; set; }

        [DataMember]
        public string CVATINRS { get; set; }

        [DataMember]
        public string NDELSTAMPRATE { get; set; }

        [DataMember]
        public string NENDQTY { get; set; }

        [DataMember]
        public string NSTAMPRATE { get; set; }

        [DataMember]
        public string NSTARTQTY { get; set; }

        [DataMember]
        public string NVATRATE { get; set; }
    }
}

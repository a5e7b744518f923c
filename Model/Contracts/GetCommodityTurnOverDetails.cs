/*
 * Holds three string members and five double members. Every numeric value here is double,
 * including NENDQTY, which is int in GetCommoditySpecificDetails, so the two contracts are not
 * interchangeable field for field.
 */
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
        public double NDELSTAMPRATE { get; set; }

        [DataMember]
        public double NENDQTY { get; set; }

        [DataMember]
        public double NSTAMPRATE { get; set; }

        [DataMember]
        public double NSTARTQTY { get; set; }

        [DataMember]
        public double NVATRATE { get; set; }
    }
}

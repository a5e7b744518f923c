/*
 * Holds one string and four numeric members. NSTARTQTY is double, while NENDQTY, NQTYMULTIPLE and
 * NSTAMPRATE are int, so only the first can keep fractions.
 */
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
        public int NENDQTY { get; set; }

        [DataMember]
        public int NQTYMULTIPLE { get; set; }

        [DataMember]
        public int NSTAMPRATE { get; set; }

        [DataMember]
        public double NSTARTQTY { get; set; }
    }
}

/*
 * Holds two date ranges and two ints, all non-nullable. An unset date therefore serializes as
 * DateTime.MinValue and an unset int as 0, rather than being left out.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DormantSuspensionDetail
    {
        [DataMember]
        public DateTime DCLIENTSTATUSFROM { get; set; }

        [DataMember]
        public DateTime DCLIENTSTATUSTO { get; set; }

        [DataMember]
        public DateTime DOPENINGFROM { get; set; }

        [DataMember]
        public DateTime DOPENINGTO { get; set; }

        [DataMember]
        public int NENTIRECLSTATUS { get; set; }

        [DataMember]
        public int NENTIREOPDATE { get; set; }
    }
}

/*
 * Data contract of report parameters: three non-nullable dates that are DateTime.MinValue when not
 * set, two int members and five string members. INENTIREDATE and INMODIFIEDDATE are set as numbers
 * and the other switches as text, so a caller must use the right type for each.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModSydaliaWmsReport
    {
        [DataMember]
        public string IC2OR3INONE { get; set; }

        [DataMember]
        public string ICSCHEDULER { get; set; }

        [DataMember]
        public DateTime IDENDDATE { get; set; }

        [DataMember]
        public DateTime IDLEDGERDATE { get; set; }

        [DataMember]
        public DateTime IDSTARTDATE { get; set; }

        [DataMember]
        public string INACTIVECLIENTS { get; set; }

        [DataMember]
        public string INBANKWMSFLAG { get; set; }

        [DataMember]
        public int INENTIREDATE { get; set; }

        [DataMember]
        public int INMODIFIEDDATE { get; set; }

        [DataMember]
        public string INWMSFLAG { get; set; }
    }
}

/*
 * Serializable data contract of seventeen members with no behaviour: three DateTime, eleven
 * strings, two ints and one int?.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetScripChargesException
    {
        /// <summary>
        /// STARTDATE, ENDDATE and DVALIDUPTO are non-nullable, so a missing value arrives as
        /// DateTime.MinValue. Nothing here checks that STARTDATE comes before ENDDATE.
        /// </summary>
        [DataMember]
        public DateTime STARTDATE { get; set; }

        [DataMember]
        public DateTime ENDDATE { get; set; }

        [DataMember]
        public string EXCHANGE { get; set; }

        /// <summary>
        /// RECORDDATE is a string, unlike the other dates, so its format is whatever the sender
        /// writes.
        /// </summary>
        [DataMember]
        public string RECORDDATE { get; set; }

        [DataMember]
        public string BOKKTYPE { get; set; }

        [DataMember]
        public string BOKKTYPENAME { get; set; }

        [DataMember]
        public string CSYMBOL { get; set; }

        [DataMember]
        public string CUTOFFRATE { get; set; }

        [DataMember]
        public DateTime DVALIDUPTO { get; set; }

        [DataMember]
        public string NFUTCHARGES { get; set; }

        [DataMember]
        public string NOPTCHARGES { get; set; }

        /// <summary>
        /// An int?, so an absent record number stays null rather than becoming 0.
        /// </summary>
        [DataMember]
        public int? NRECORDNO { get; set; }

        [DataMember]
        public string PURCHASERATE { get; set; }

        [DataMember]
        public string SCODE { get; set; }

        [DataMember]
        public string inblockpercentage { get; set; }

        /// <summary>
        /// inonlyledgercredit and inonlypoaclients are plain ints, reading 0 when absent, and this
        /// type does not limit their values.
        /// </summary>
        [DataMember]
        public int inonlyledgercredit { get; set; }

        [DataMember]
        public int inonlypoaclients { get; set; }
    }
}

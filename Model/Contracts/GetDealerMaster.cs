/*
 * Holds the same OOWNCODE, BRCODE, FIBSACCT and NSelect members as GetClientMaster, plus string
 * members for three address lines, city, state, country, pin code and three front codes.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetDealerMaster
    {
        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string BRCODE { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        /// <summary>
        /// NSelect is the only non-string member and defaults to false.
        /// </summary>
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string ADDRESS1 { get; set; }

        [DataMember]
        public string ADDRESS2 { get; set; }

        [DataMember]
        public string ADDRESS3 { get; set; }

        [DataMember]
        public string CCURFOFRONTCODE { get; set; }

        [DataMember]
        public string CFOFRONTCODE { get; set; }

        [DataMember]
        public string CFRONTCODE { get; set; }

        [DataMember]
        public string CITY { get; set; }

        [DataMember]
        public string COUNTRY { get; set; }

        [DataMember]
        public string CSTATE { get; set; }

        /// <summary>
        /// PINCODE is a string, so leading zeros survive serialization, and no format is enforced.
        /// </summary>
        [DataMember]
        public string PINCODE { get; set; }
    }
}

/*
 * Mirrors getBankrecostatementSC4 with NCREDITAMOUNT in place of NDEBITAMOUNT; every other member
 * matches in name and type.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getBankrecostatementSC5
    {
        [DataMember]
        public double NCREDITAMOUNT { get; set; }

        [DataMember]
        public DateTime? TRANDATE { get; set; }

        [DataMember]
        public string CCHEQUENO { get; set; }

        [DataMember]
        public string CDEPOSITBRANCH { get; set; }

        [DataMember]
        public string CPARTICULARS { get; set; }

        [DataMember]
        public string DTRANDATE { get; set; }

        [DataMember]
        public string DVALUEDATE { get; set; }

        /// <summary>
        /// NENTRYNUMBER is a long and reads as 0 when absent.
        /// </summary>
        [DataMember]
        public long NENTRYNUMBER { get; set; }
    }
}

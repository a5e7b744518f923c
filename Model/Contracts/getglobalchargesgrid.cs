/*
 * One grid row of a charge definition: an effective date, an optional end date, NMIN, NMAX and
 * NPER held as strings, posting and extra-charge strings, and row identifiers.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getglobalchargesgrid
    {
        /// <summary>
        /// ENDDATE is nullable but EFFDATE is not, so an unset effective date arrives as
        /// DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime? ENDDATE { get; set; }

        [DataMember]
        public DateTime EFFDATE { get; set; }

        [DataMember]
        public string CACPOSTING { get; set; }

        [DataMember]
        public string CHARGECODE { get; set; }

        [DataMember]
        public string EXTRACHARG { get; set; }

        [DataMember]
        public string NMAX { get; set; }

        [DataMember]
        public string NMIN { get; set; }

        [DataMember]
        public string NPER { get; set; }

        [DataMember]
        public int NROWNUMBER { get; set; }

        /// <summary>
        /// Both CHARGECODE and CCHARGECODE exist, and neither is derived from the other here.
        /// </summary>
        [DataMember]
        public string CCHARGECODE { get; set; }

        [DataMember]
        public string CROWID { get; set; }
    }
}

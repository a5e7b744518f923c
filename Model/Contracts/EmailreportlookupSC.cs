/*
 * Carries five report fields, all of which EmailFaxAutomateSC repeats by name. DSTARTDATE and
 * NINTERVALDAYS default to DateTime.MinValue and 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class EmailreportlookupSC
    {
        [DataMember]
        public string CEMAIL { get; set; }

        [DataMember]
        public DateTime DSTARTDATE { get; set; }

        [DataMember]
        public int NINTERVALDAYS { get; set; }

        [DataMember]
        public string CREPORTCODE { get; set; }

        [DataMember]
        public string CREPORTNAME { get; set; }
    }
}

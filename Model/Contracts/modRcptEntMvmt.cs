/*
 * Serializable record of five string auto-properties. It shares member names with modOpeningStock,
 * but here DOPDATE, NQUANTITY and NVALUATION are strings rather than DateTime and int.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modRcptEntMvmt
    {
        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public string DOPDATE { get; set; }

        [DataMember]
        public string NQUANTITY { get; set; }

        [DataMember]
        public string NVALUATION { get; set; }
    }
}

/*
 * Carries nine free-text strings, cxuserdefined1 to cxuserdefined9, plus four upper-case string
 * members, as auto-properties with no logic.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Ordinal name ordering puts the four upper-case members, CCORRSTDNO through NCORRISDNUMBER,
    /// before every cxuserdefined member, because upper-case letters sort below lower-case ones.
    /// </summary>
    [DataContract]
    public class UserDefineSC
    {
        [DataMember]
        public string cxuserdefined1 { get; set; }

        [DataMember]
        public string cxuserdefined2 { get; set; }

        [DataMember]
        public string cxuserdefined3 { get; set; }

        [DataMember]
        public string cxuserdefined4 { get; set; }

        [DataMember]
        public string cxuserdefined5 { get; set; }

        [DataMember]
        public string cxuserdefined6 { get; set; }

        [DataMember]
        public string cxuserdefined7 { get; set; }

        [DataMember]
        public string cxuserdefined8 { get; set; }

        [DataMember]
        public string cxuserdefined9 { get; set; }

        [DataMember]
        public string CPARTNERSUID { get; set; }

        [DataMember]
        public string NCORRISDNUMBER { get; set; }

        [DataMember]
        public string CCORRSTDNO { get; set; }

        [DataMember]
        public string CCORRTEL1 { get; set; }
    }
}

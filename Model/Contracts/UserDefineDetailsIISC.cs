/*
 * Carries twenty-one free-text strings, cxuserdefined10 through cxuserdefined30, as
 * auto-properties. The numbering continues the cxuserdefined1 to cxuserdefined9 members of
 * UserDefineSC, but the two are unrelated types and nothing here joins them. Every member stays
 * null unless it is set or present in the input.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// No Order is set, so members serialize in ordinal name order. For these names that matches
    /// numeric order only because every suffix has exactly two digits: 10 sorts before 11, and so
    /// on up to 30.
    /// </summary>
    [DataContract]
    public class UserDefineDetailsIISC
    {
        [DataMember]
        public string cxuserdefined10 { get; set; }

        [DataMember]
        public string cxuserdefined11 { get; set; }

        [DataMember]
        public string cxuserdefined12 { get; set; }

        [DataMember]
        public string cxuserdefined13 { get; set; }

        [DataMember]
        public string cxuserdefined14 { get; set; }

        [DataMember]
        public string cxuserdefined15 { get; set; }

        [DataMember]
        public string cxuserdefined16 { get; set; }

        [DataMember]
        public string cxuserdefined17 { get; set; }

        [DataMember]
        public string cxuserdefined18 { get; set; }

        [DataMember]
        public string cxuserdefined19 { get; set; }

        [DataMember]
        public string cxuserdefined20 { get; set; }

        [DataMember]
        public string cxuserdefined21 { get; set; }

        [DataMember]
        public string cxuserdefined22 { get; set; }

        [DataMember]
        public string cxuserdefined23 { get; set; }

        [DataMember]
        public string cxuserdefined24 { get; set; }

        [DataMember]
        public string cxuserdefined25 { get; set; }

        [DataMember]
        public string cxuserdefined26 { get; set; }

        [DataMember]
        public string cxuserdefined27 { get; set; }

        [DataMember]
        public string cxuserdefined28 { get; set; }

        [DataMember]
        public string cxuserdefined29 { get; set; }

        [DataMember]
        public string cxuserdefined30 { get; set; }
    }
}

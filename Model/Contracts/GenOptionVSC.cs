/*
 * Carries a small set of settings as a data contract whose members are all strings; each is
 * serialized under its property name with no default, so an absent member deserializes as null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GenOptionVSC
    {
        [DataMember]
        public string CCASHSEGMENT { get; set; }

        [DataMember]
        public string CFUTURETRADES { get; set; }

        [DataMember]
        public string COPTIONTRADES { get; set; }

        [DataMember]
        public string CBANKMICRCODE { get; set; }

        [DataMember]
        public string CPRINTCONTRACTATHO { get; set; }

        [DataMember]
        public string CPRINTBILLATHO { get; set; }

        [DataMember]
        public string CMAINTAINPORTFOLIO { get; set; }

        [DataMember]
        public string CCONTPAGEBREAK { get; set; }

        [DataMember]
        public string CONESIDEBROKON { get; set; }
    }
}

/*
 * Describes one option row with a parent link. NSUBOPTIONID and NPARENTID are ints that default to
 * 0, while cUserAction and the option text fields are strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Ekychelperfiledetails
    {
        [DataMember]
        public string COPTION { get; set; }

        [DataMember]
        public string CDESCRIPTION { get; set; }

        [DataMember]
        public string CSUBOPTION { get; set; }

        [DataMember]
        public int NSUBOPTIONID { get; set; }

        [DataMember]
        public int NPARENTID { get; set; }

        [DataMember]
        public string cUserAction { get; set; }
    }
}

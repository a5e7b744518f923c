/*
 * Carries one menu row as a data contract, keyed by a long NASPUNIQUEID, with a bool MENUFLAG and
 * two strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MenuMasterSC
    {
        [DataMember]
        public string CMENUIN { get; set; }

        [DataMember]
        public bool MENUFLAG { get; set; }

        [DataMember]
        public long NASPUNIQUEID { get; set; }

        [DataMember]
        public string CBRLVLNAME { get; set; }
    }
}

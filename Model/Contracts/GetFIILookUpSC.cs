/*
 * Holds five strings. Four come in pairs, CCASHFIELDVALUE with CFOFIELDVALUE and CCASHGROUP with
 * CFOGROUP, alongside CSELECTION.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetFIILookUpSC
    {
        [DataMember]
        public string CSELECTION { get; set; }

        [DataMember]
        public string CCASHFIELDVALUE { get; set; }

        [DataMember]
        public string CFOFIELDVALUE { get; set; }

        [DataMember]
        public string CCASHGROUP { get; set; }

        [DataMember]
        public string CFOGROUP { get; set; }
    }
}

/*
 * Carries one row of seven strings. CAPPROVED is text rather than a bool, so whatever it holds
 * goes unchecked here, and every field defaults to null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GroupMasterSC
    {
        [DataMember]
        public string CGROUPID { get; set; }

        [DataMember]
        public string CAPPROVED { get; set; }

        [DataMember]
        public string CGROUPNAME { get; set; }

        [DataMember]
        public string CPROFILE { get; set; }

        [DataMember]
        public string CSOFTWARETYPE { get; set; }

        [DataMember]
        public string CCREATEDBY { get; set; }

        [DataMember]
        public string TileTag { get; set; }
    }
}

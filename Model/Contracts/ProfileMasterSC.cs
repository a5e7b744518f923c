/*
 * Holds three text members of a profile row, each carried as a raw string with no format check.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ProfileMasterSC
    {
        [DataMember]
        public string CAPPROVED { get; set; }

        [DataMember]
        public string CCONCURRENTSESSION { get; set; }

        [DataMember]
        public string CCREATEDBY { get; set; }
    }
}

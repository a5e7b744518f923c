/*
 * Describes one direct-client row with seven strings and an NSelect flag. Unlike DigitalContract,
 * NSelect here is a plain auto-property, so setting it does not pass through SetValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DirectClientMasterSC
    {
        [DataMember]
        public string DIRECTCLINTNAME { get; set; }

        [DataMember]
        public string MAINCLINTNAME { get; set; }

        [DataMember]
        public string DIRECTCLINTSUBCODE { get; set; }

        [DataMember]
        public string DIRECTCLINTCODE { get; set; }

        [DataMember]
        public string CDEPOSITORYNAME { get; set; }

        [DataMember]
        public string DIRECTCLINTDPCODE { get; set; }

        [DataMember]
        public string DIRECTCLINTDPID { get; set; }

        [DataMember]
        public bool NSelect { get; set; }
    }
}

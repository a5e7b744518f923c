/*
 * Carries one client row for an opening letter: client code and name, depository, special message,
 * hold account and branch code, all as strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modOpeningLetter
    {
        [DataMember]
        public string CLIENTCODE { get; set; }

        [DataMember]
        public string CLIENTNAME { get; set; }

        [DataMember]
        public string NSDLCDSLDepo { get; set; }

        [DataMember]
        public string SPECIALMESSAGE { get; set; }

        [DataMember]
        public string CHOLDACCOUNT { get; set; }

        [DataMember]
        public string BRANCHCODE { get; set; }

        /// <summary>
        /// NSelect is a bool here, while modIpvDetails declares it as a string.
        /// </summary>
        [DataMember]
        public bool NSelect { get; set; }
    }
}

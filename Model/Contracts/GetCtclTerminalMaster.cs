/*
 * Holds one terminal row with two int members, NROWNUMBER and ProductCode, and seven strings;
 * these default to zero and null when missing.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetCtclTerminalMaster
    {
        [DataMember]
        public string CTCLTerminalID { get; set; }

        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public int NROWNUMBER { get; set; }

        /// <summary>
        /// ProductCode is int, so it cannot carry a value with letters, and any leading zeros are
        /// lost.
        /// </summary>
        [DataMember]
        public int ProductCode { get; set; }

        [DataMember]
        public string ReplaceCode { get; set; }

        [DataMember]
        public string ClientStartCode { get; set; }

        [DataMember]
        public string Terminal { get; set; }

        [DataMember]
        public string icuact { get; set; }
    

        [DataMember]
        public string ClientName { get; set; }
    }
}

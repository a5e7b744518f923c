/*
 * Carries one row as a data contract: three strings, a bool NSelect and an int NEXCHANGEMARGIN.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PledgeDetails
    {
        [DataMember]
        public string CDPCODE { get; set; }

        [DataMember]
        public string CDPID { get; set; }

        /// <summary>
        /// A bool, so a row reads false until it is set.
        /// </summary>
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public int NEXCHANGEMARGIN { get; set; }

        [DataMember]
        public string PledgeeIDCode { get; set; }
    }
}

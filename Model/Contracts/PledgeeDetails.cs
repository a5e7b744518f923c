/*
 * Carries one row as a data contract of three strings and two ints. It shares CDPCODE, CDPID and
 * NEXCHANGEMARGIN, with the same types, with PledgeDetails.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PledgeeDetails
    {
        [DataMember]
        public string CDPCODE { get; set; }

        [DataMember]
        public string CDPID { get; set; }

        [DataMember]
        public string CPLEDGEENAME { get; set; }

        [DataMember]
        public int NEXCHANGEMARGIN { get; set; }

        [DataMember]
        public int NFUNDEDSTOCK { get; set; }
    }
}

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
        public string NEXCHANGEMARGIN { get; set; }

        [DataMember]
        public string NFUNDEDSTOCK { get; set; }
    }
}

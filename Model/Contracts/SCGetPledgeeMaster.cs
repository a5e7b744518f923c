using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SCGetPledgeeMaster
    {
        [DataMember]
        public string nproductcode { get; set; }

        [DataMember]
        public string DPCode { get; set; }

        [DataMember]
        public string dclosuredate { get; set; }

        [DataMember]
        public string iCCMCCCODE { get; set; }

        [DataMember]
        public string nFundedstock { get; set; }

        [DataMember]
        public string DPID { get; set; }

        [DataMember]
        public string NROWNUMBER { get; set; }

        [DataMember]
        public string PledgeeName { get; set; }

        [DataMember]
        public string nexchangemargin { get; set; }

        [DataMember]
        public string nfundingallowed { get; set; }

        [DataMember]
        public string icuact { get; set; }

        [DataMember]
        public string oresult { get; set; }
    }
}

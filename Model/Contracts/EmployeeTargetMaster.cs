using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class EmployeeTargetMaster
    {
        [DataMember]
        public string NROWNUMBER { get; set; }

        [DataMember]
        public string cDesignation { get; set; }

        [DataMember]
        public string cRemark { get; set; }

        [DataMember]
        public string icuact { get; set; }

        [DataMember]
        public string nAUM { get; set; }

        [DataMember]
        public string nIncentive { get; set; }

        [DataMember]
        public string nMFlumpsum { get; set; }

        [DataMember]
        public string nNoofacccounts { get; set; }

        [DataMember]
        public string nNooftimes { get; set; }

        [DataMember]
        public string nnoofsip { get; set; }
    }
}

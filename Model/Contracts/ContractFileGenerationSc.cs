using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ContractFileGenerationSc
    {
        [DataMember]
        public string lcClientCode { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string dtStartDate { get; set; }

        [DataMember]
        public string lcClientName { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BeneficiaryDetailsSC
    {
        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string CTRANSUPLOADTYPE { get; set; }

        [DataMember]
        public DateTime DENDTRANDATE { get; set; }

        [DataMember]
        public DateTime DSTARTTRANDATE { get; set; }
    }
}

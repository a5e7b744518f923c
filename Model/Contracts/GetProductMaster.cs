using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetProductMaster
    {
        [DataMember]
        public string NPRODUCTCODE { get; set; }

        [DataMember]
        public string CPRODUCTDESCRIPTION { get; set; }

        [DataMember]
        public string CPRODTYPE { get; set; }

        [DataMember]
        public string NSelect { get; set; }

        [DataMember]
        public string CSEGMENT { get; set; }

        [DataMember]
        public string NROWNUMBER { get; set; }

        [DataMember]
        public string CASIANPROFILE { get; set; }

        [DataMember]
        public string CFINANCIALYEAR { get; set; }

        [DataMember]
        public string CFIRMNUMBER { get; set; }

        [DataMember]
        public string CFTFRONTENDPRODCODE { get; set; }

        [DataMember]
        public string CTRADESUFFIX { get; set; }

        [DataMember]
        public string NASIANSUFFIX { get; set; }

        [DataMember]
        public string NEQUATEFRONTENDCODE { get; set; }

        [DataMember]
        public string CASIANDRBALANCE { get; set; }

        [DataMember]
        public string NASIANDRBALANCE { get; set; }

        [DataMember]
        public string USERACTION { get; set; }
    }
}

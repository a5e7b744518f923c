using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetProductMaster : IDisposable
    {
        [DataMember]
        public int NPRODUCTCODE { get; set; }

        [DataMember]
        public string CPRODUCTDESCRIPTION { get; set; }

        [DataMember]
        public string CPRODTYPE { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string CSEGMENT { get; set; }

        [DataMember]
        public int? NROWNUMBER { get; set; }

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
        public int NASIANSUFFIX { get; set; }

        [DataMember]
        public int NEQUATEFRONTENDCODE { get; set; }

        [DataMember]
        public string CASIANDRBALANCE { get; set; }

        [DataMember]
        public int NASIANDRBALANCE { get; set; }

        [DataMember]
        public string USERACTION { get; set; }

        /// <summary>Holds no resources; the callers dispose it when they are done with it.</summary>
        public void Dispose()
        {
        }
    }
}

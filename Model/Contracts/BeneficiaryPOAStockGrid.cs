using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BeneficiaryPOAStockGrid
    {
        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string FactoredValue { get; set; }

        [DataMember]
        public string ScripName { get; set; }

        [DataMember]
        public string Valuation { get; set; }
    }
}

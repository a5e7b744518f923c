using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BeneficiaryholdingSC
    {
        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string DTRANUPTODATE { get; set; }

        [DataMember]
        public string NSCRIPQTY { get; set; }
    }
}

namespace Model
{
    [DataContract]
    public class beneficiaryholdingSC
    {
        [DataMember]
        public string NFACTORVALUE { get; set; }

        [DataMember]
        public string NMARKETVALUE { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModNBFCtoSecuritiesGrid
    {
        [DataMember]
        public string totalDrBalance { get; set; }

        [DataMember]
        public string NMAXIMUMALLOWED { get; set; }

        [DataMember]
        public string paymentRatio { get; set; }

        [DataMember]
        public string limitAllowed { get; set; }

        [DataMember]
        public string limitSanctioned { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetCarryForwardBrokerageDetails
    {
        [DataMember]
        public string BROKRATE { get; set; }

        [DataMember]
        public string BROKRS { get; set; }

        [DataMember]
        public string ENDRS { get; set; }

        [DataMember]
        public string STARTS { get; set; }
    }
}

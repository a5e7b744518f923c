using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetTurnOverBrokerageDetails
    {
        [DataMember]
        public string BROKRATE { get; set; }

        [DataMember]
        public string BROKRS { get; set; }

        [DataMember]
        public string DBROKRATE { get; set; }

        [DataMember]
        public string DBROKRS { get; set; }

        [DataMember]
        public string DELIVERYSHAREPER { get; set; }

        [DataMember]
        public string DELRSORPER { get; set; }

        [DataMember]
        public string ENDRS { get; set; }

        [DataMember]
        public string JOBBINGSHAREPER { get; set; }

        [DataMember]
        public string JOBRSORPER { get; set; }

        [DataMember]
        public string STARTS { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetNormalBrokerageDetails
    {
        [DataMember]
        public string BROKRATE { get; set; }

        [DataMember]
        public string BROKRS { get; set; }

        [DataMember]
        public string DSQRS { get; set; }

        [DataMember]
        public string DSQUARE { get; set; }

        [DataMember]
        public string ENDRS { get; set; }

        [DataMember]
        public string OPENPOS { get; set; }

        [DataMember]
        public string OPPOSRS { get; set; }

        [DataMember]
        public string STARTS { get; set; }

        [DataMember]
        public string VSQAURERS { get; set; }

        [DataMember]
        public string VSQUARE { get; set; }
    }
}

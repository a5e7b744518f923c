using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetBrokerageSharingDetails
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
        public string ENDRS { get; set; }

        [DataMember]
        public string FUTRSORPER { get; set; }

        [DataMember]
        public string FUTURESSHAREPER { get; set; }

        [DataMember]
        public string OPTIONSSHAREPER { get; set; }

        [DataMember]
        public string OPTRSORPER { get; set; }

        [DataMember]
        public string STARTS { get; set; }
    }
}

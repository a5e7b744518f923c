using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DormantSuspensionDetail
    {
        [DataMember]
        public string DCLIENTSTATUSFROM { get; set; }

        [DataMember]
        public string DCLIENTSTATUSTO { get; set; }

        [DataMember]
        public string DOPENINGFROM { get; set; }

        [DataMember]
        public string DOPENINGTO { get; set; }

        [DataMember]
        public int NENTIRECLSTATUS { get; set; }

        [DataMember]
        public int NENTIREOPDATE { get; set; }
    }
}

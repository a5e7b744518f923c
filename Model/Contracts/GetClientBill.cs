using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetClientBill
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string NCRAMOUNT { get; set; }

        [DataMember]
        public string NCRNOTINCL { get; set; }

        [DataMember]
        public string NDRAMOUNT { get; set; }

        [DataMember]
        public string NDRNOTINCL { get; set; }

        [DataMember]
        public string CEXCH { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }
    }
}

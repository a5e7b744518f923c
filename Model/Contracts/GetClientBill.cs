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
        public decimal NCRAMOUNT { get; set; }

        [DataMember]
        public string NCRNOTINCL { get; set; }

        [DataMember]
        public decimal NDRAMOUNT { get; set; }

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

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model.SystemSupport
{
    [DataContract]
    public class modCreateNewFinancialYear
    {
        [DataMember]
        public string CMESSAGE { get; set; }

        [DataMember]
        public string CSERVICENAME { get; set; }

        [DataMember]
        public bool RESULT { get; set; }

        [DataMember]
        public string CPASSWORD { get; set; }

        [DataMember]
        public string CUSERNAME { get; set; }

        [DataMember]
        public bool EXITINGRECROD { get; set; }

        [DataMember]
        public string CFAYEAR { get; set; }
    }
}

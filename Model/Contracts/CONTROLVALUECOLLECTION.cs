using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CONTROLVALUECOLLECTION
    {
        [DataMember]
        public string CCLICODE { get; set; }

        [DataMember]
        public string CCLIUCCDETAILS { get; set; }

        [DataMember]
        public string CONTROLNAME { get; set; }

        [DataMember]
        public string CONTROLVALUE { get; set; }
    }
}

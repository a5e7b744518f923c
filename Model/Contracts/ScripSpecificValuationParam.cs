using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ScripSpecificValuationParam
    {
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public int AngleSelcn { get; set; }

        [DataMember]
        public string ClientName { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getSubFinClientlisttable
    {
        [DataMember]
        public string CVOUCHER { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string NCAMOUNT { get; set; }

        [DataMember]
        public string NDAMOUNT { get; set; }
    }
}

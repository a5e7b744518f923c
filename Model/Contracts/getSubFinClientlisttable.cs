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
        public int NCAMOUNT { get; set; }

        [DataMember]
        public int NDAMOUNT { get; set; }
    }
}

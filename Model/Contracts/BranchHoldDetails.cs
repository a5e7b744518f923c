using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BranchHoldDetails
    {
        [DataMember]
        public string UGrowhandle { get; set; }

        [DataMember]
        public string Hold { get; set; }

        [DataMember]
        public string nHold { get; set; }

        [DataMember]
        public string cBranchcode { get; set; }

        [DataMember]
        public string nClear { get; set; }

        [DataMember]
        public string Clear { get; set; }

        [DataMember]
        public string cBranchname { get; set; }
    }
}

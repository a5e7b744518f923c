using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BranchHoldDetails
    {
        [DataMember]
        public int UGrowhandle { get; set; }

        [DataMember]
        public bool Hold { get; set; }

        [DataMember]
        public int nHold { get; set; }

        [DataMember]
        public string cBranchcode { get; set; }

        [DataMember]
        public int nClear { get; set; }

        [DataMember]
        public bool Clear { get; set; }

        [DataMember]
        public string cBranchname { get; set; }
    }
}

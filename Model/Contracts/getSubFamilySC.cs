using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getSubFamilySC
    {
        [DataMember]
        public string CSubFamilyname { get; set; }

        [DataMember]
        public string CSubFamilycode { get; set; }

        [DataMember]
        public string cBranchcode { get; set; }
    }
}

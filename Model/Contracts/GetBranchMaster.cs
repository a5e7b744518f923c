using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetBranchMaster
    {
        [DataMember]
        public string BRANCHCODE { get; set; }

        [DataMember]
        public string NSelect { get; set; }

        [DataMember]
        public string CROCODE { get; set; }

        [DataMember]
        public string BRANCHNAME { get; set; }

        [DataMember]
        public string CZOCODE { get; set; }

        [DataMember]
        public string CRONAME { get; set; }

        [DataMember]
        public string CZONAME { get; set; }

        [DataMember]
        public string CBRANCH { get; set; }

        [DataMember]
        public string CBranchCode { get; set; }

        [DataMember]
        public string PropertyChanged { get; set; }

        [DataMember]
        public string CROSSEXCODE { get; set; }

        [DataMember]
        public string CRegionCode { get; set; }

        [DataMember]
        public string RECORDCODE { get; set; }

        [DataMember]
        public string REGIONCODE { get; set; }

        [DataMember]
        public string ZCODE { get; set; }
    }
}

namespace Model
{
    [DataContract]
    public class getBranchmaster
    {
        [DataMember]
        public string TWAREHOUSE { get; set; }
    }
}

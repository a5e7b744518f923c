using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class slipbookdetailsParam
    {
        [DataMember]
        public string icbooktype { get; set; }

        [DataMember]
        public string icexchcode { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icprefix { get; set; }

        [DataMember]
        public string icslipbook { get; set; }

        [DataMember]
        public string icuact { get; set; }

        [DataMember]
        public string inbooknumber { get; set; }

        [DataMember]
        public string inendslipnumber { get; set; }

        [DataMember]
        public string inentriesallowed { get; set; }

        [DataMember]
        public string instartslipnumber { get; set; }

        [DataMember]
        public string intotalpages { get; set; }

        [DataMember]
        public string inused { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modDematshareInOutEdit
    {
        [DataMember]
        public string Qty { get; set; }

        [DataMember]
        public string ChkDlvry { get; set; }

        [DataMember]
        public string FromDate { get; set; }

        [DataMember]
        public string ToDate { get; set; }

        [DataMember]
        public string TransDate { get; set; }

        [DataMember]
        public string ExchType { get; set; }

        [DataMember]
        public string tcDepository { get; set; }

        [DataMember]
        public string tcMethod { get; set; }

        [DataMember]
        public string tcDematsettlementfilter { get; set; }
    }
}

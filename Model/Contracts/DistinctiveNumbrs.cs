using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DistinctiveNumbrs
    {
        [DataMember]
        public double? Qty { get; set; }

        [DataMember]
        public double? StartDist { get; set; }

        [DataMember]
        public DateTime? TDdate { get; set; }

        [DataMember]
        public double? EndDist { get; set; }

        [DataMember]
        public string Certificate { get; set; }

        [DataMember]
        public string Folio { get; set; }

        [DataMember]
        public string Holder1 { get; set; }

        [DataMember]
        public string Holder2 { get; set; }

        [DataMember]
        public string Holder3 { get; set; }

        [DataMember]
        public string IntroCode { get; set; }

        [DataMember]
        public string NRowhandle { get; set; }
    }
}

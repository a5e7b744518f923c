using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modCustodialMarkUnmarkparam
    {
        [DataMember]
        public DateTime? Trasdt { get; set; }

        [DataMember]
        public int tnAngleselection { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string ScripCode { get; set; }

        [DataMember]
        public string tcTrantype { get; set; }

        [DataMember]
        public string tcCashsettlementfilter { get; set; }

        [DataMember]
        public string tcFosettlementfilter { get; set; }
    }
}

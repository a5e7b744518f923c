using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ExtraChargesSC
    {
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string Cashturnoverbrok { get; set; }

        [DataMember]
        public string Cdeliverybrok { get; set; }

        [DataMember]
        public bool Cfobrokerage { get; set; }

        [DataMember]
        public string Chargeservicetax { get; set; }

        [DataMember]
        public string Chargestttax { get; set; }

        [DataMember]
        public string Chargeturnovertax { get; set; }

        [DataMember]
        public string Conesidebrok { get; set; }

        [DataMember]
        public string Cothercharges { get; set; }

        [DataMember]
        public string Cpassonlotwisebrok { get; set; }

        [DataMember]
        public string Cstampcharges { get; set; }
    }
}

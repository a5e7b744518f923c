using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getOTRExchangeSC
    {
        [DataMember]
        public string NOURQUANTITY { get; set; }

        [DataMember]
        public string NEXCHVALUE { get; set; }

        [DataMember]
        public string NSTATE { get; set; }

        [DataMember]
        public string CBUYSELL { get; set; }

        [DataMember]
        public string CSERIES { get; set; }

        [DataMember]
        public string CSYMBOL { get; set; }

        [DataMember]
        public string NMINUSVALUE { get; set; }

        [DataMember]
        public string NCONTRACT { get; set; }

        [DataMember]
        public string CRECTYPE { get; set; }

        [DataMember]
        public string NSETTLE { get; set; }

        [DataMember]
        public string CCUSTCODE { get; set; }

        [DataMember]
        public string CST { get; set; }

        [DataMember]
        public string NQUANTITY { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientBrokerageSlabDetailParamSC
    {
        [DataMember]
        public string NENTIREBOOKTYPE { get; set; }

        [DataMember]
        public string CBRANCHFILTER { get; set; }

        [DataMember]
        public string CREGIONFILTER { get; set; }

        [DataMember]
        public string CPRODUCTNAME { get; set; }

        [DataMember]
        public string NENTIREEXCHANGE { get; set; }

        [DataMember]
        public string NENTIREPRODUCT { get; set; }

        [DataMember]
        public string OptOption { get; set; }

        [DataMember]
        public string CBOOKNAME { get; set; }

        [DataMember]
        public string CEXCHANGECODE { get; set; }

        [DataMember]
        public string CZONEFILTER { get; set; }

        [DataMember]
        public string NENTIREBRANCH { get; set; }

        [DataMember]
        public string NENTIREREGION { get; set; }

        [DataMember]
        public string NENTIREZONE { get; set; }

        [DataMember]
        public string CFIRMFILTER { get; set; }

        [DataMember]
        public string DENDDATE { get; set; }

        [DataMember]
        public string DSTARTDATE { get; set; }

        [DataMember]
        public string CBOOKTYPECODE { get; set; }

        [DataMember]
        public string CTEMPBOOOKTYPE { get; set; }

        [DataMember]
        public string CTEMPPRODUCTTYPE { get; set; }

        [DataMember]
        public string CTRANSACTIONTYPE { get; set; }

        [DataMember]
        public string CTYPE { get; set; }

        [DataMember]
        public string cFileName { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientBrokerageSlabDetailParamSC
    {
        [DataMember]
        public int NENTIREBOOKTYPE { get; set; }

        [DataMember]
        public string CBRANCHFILTER { get; set; }

        [DataMember]
        public string CREGIONFILTER { get; set; }

        [DataMember]
        public string CPRODUCTNAME { get; set; }

        [DataMember]
        public int NENTIREEXCHANGE { get; set; }

        [DataMember]
        public int NENTIREPRODUCT { get; set; }

        [DataMember]
        public int OptOption { get; set; }

        [DataMember]
        public string CBOOKNAME { get; set; }

        [DataMember]
        public string CEXCHANGECODE { get; set; }

        [DataMember]
        public string CZONEFILTER { get; set; }

        [DataMember]
        public int NENTIREBRANCH { get; set; }

        [DataMember]
        public int NENTIREREGION { get; set; }

        [DataMember]
        public int NENTIREZONE { get; set; }

        [DataMember]
        public string CFIRMFILTER { get; set; }

        [DataMember]
        public DateTime DENDDATE { get; set; }

        [DataMember]
        public DateTime DSTARTDATE { get; set; }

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

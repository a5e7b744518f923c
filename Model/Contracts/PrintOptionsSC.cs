using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PrintOptionsSC
    {
        [DataMember]
        public string OutputIndex { get; set; }

        [DataMember]
        public string PrintOption { get; set; }

        [DataMember]
        public string cFileName { get; set; }

        [DataMember]
        public string NoofCopies { get; set; }

        [DataMember]
        public string AlphaSelFrom { get; set; }

        [DataMember]
        public string AlphaSelTo { get; set; }

        [DataMember]
        public string UdsSelTxt { get; set; }

        [DataMember]
        public string IsReportOrderAlpha { get; set; }

        [DataMember]
        public string IsClientEntire { get; set; }

        [DataMember]
        public string IsCompanyEntire { get; set; }

        [DataMember]
        public string IsAlphabeticalSelected { get; set; }

        [DataMember]
        public string IsRangeSelected { get; set; }

        [DataMember]
        public string CompNameFrom { get; set; }

        [DataMember]
        public string CompNameTo { get; set; }
    }
}

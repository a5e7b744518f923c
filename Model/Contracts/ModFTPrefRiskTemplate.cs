using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModFTPrefRiskTemplate
    {
        [DataMember]
        public string AgeingClient { get; set; }

        [DataMember]
        public string AuthorizationType { get; set; }

        [DataMember]
        public string InitialMargin { get; set; }

        [DataMember]
        public string LasClient { get; set; }

        [DataMember]
        public string Margin { get; set; }

        [DataMember]
        public string MarginPlus { get; set; }

        [DataMember]
        public string NPOABENEFIT { get; set; }

        [DataMember]
        public string NriClient { get; set; }

        [DataMember]
        public string Ptst { get; set; }

        [DataMember]
        public string Applicable { get; set; }

        [DataMember]
        public string Commodity { get; set; }

        [DataMember]
        public string NROWNUMBER { get; set; }

        [DataMember]
        public string TemplateCode { get; set; }

        [DataMember]
        public string ConcateString { get; set; }

        [DataMember]
        public string TemplateName { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModFTPrefRiskTemplate
    {
        [DataMember]
        public int AgeingClient { get; set; }

        [DataMember]
        public int AuthorizationType { get; set; }

        [DataMember]
        public int InitialMargin { get; set; }

        [DataMember]
        public int LasClient { get; set; }

        [DataMember]
        public int Margin { get; set; }

        [DataMember]
        public int MarginPlus { get; set; }

        [DataMember]
        public int NPOABENEFIT { get; set; }

        [DataMember]
        public int NriClient { get; set; }

        [DataMember]
        public int Ptst { get; set; }

        [DataMember]
        public int Applicable { get; set; }

        [DataMember]
        public int Commodity { get; set; }

        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public string TemplateCode { get; set; }

        [DataMember]
        public string ConcateString { get; set; }

        [DataMember]
        public string TemplateName { get; set; }
    }
}

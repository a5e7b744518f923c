using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getCTCLTemplateMaster
    {
        [DataMember]
        public string ISINCODE { get; set; }

        [DataMember]
        public string NSELECT { get; set; }

        [DataMember]
        public string CINSTTEMPLATECODE { get; set; }

        [DataMember]
        public string BUYORSELLALLOWED { get; set; }

        [DataMember]
        public string SubType { get; set; }

        [DataMember]
        public string DeliveryPercent { get; set; }

        [DataMember]
        public string FRESHPOSITIONINBUYALLOWED { get; set; }

        [DataMember]
        public string FRESHPOSITIONINSELLALLOWED { get; set; }

        [DataMember]
        public string MAXORDERQTY { get; set; }

        [DataMember]
        public string MAXORDERVALUE { get; set; }

        [DataMember]
        public string MarginPercent { get; set; }

        [DataMember]
        public string OSOALLOWED { get; set; }

        [DataMember]
        public string OSOALLOWEDFORDBP { get; set; }

        [DataMember]
        public string OSOALLOWEDFORDSP { get; set; }

        [DataMember]
        public string OSOALLOWEDFORMBP { get; set; }

        [DataMember]
        public string OSOALLOWEDFORMSP { get; set; }

        [DataMember]
        public string QTYLIMIT { get; set; }

        [DataMember]
        public string VALUELIMIT { get; set; }

        [DataMember]
        public string CINSTRUMENTNAME { get; set; }

        [DataMember]
        public string CINSTTEMPLATENAME { get; set; }

        [DataMember]
        public string CTYPE { get; set; }

        [DataMember]
        public string NNROWNO { get; set; }

        [DataMember]
        public string SCRIPNAME { get; set; }

        [DataMember]
        public string isSelected { get; set; }
    }
}

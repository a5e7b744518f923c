using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientSpanMarginCriteria
    {
        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string TransactionDate { get; set; }

        [DataMember]
        public string _OOWNCODE { get; set; }

        [DataMember]
        public string ClientAngleSelection { get; set; }

        [DataMember]
        public string PageSkipPerClient { get; set; }

        [DataMember]
        public string FormType { get; set; }

        [DataMember]
        public string AngleSelection { get; set; }

        [DataMember]
        public string EntireAccounts { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public string ReportType { get; set; }

        [DataMember]
        public string ClientListFilter { get; set; }

        [DataMember]
        public string FinDate { get; set; }

        [DataMember]
        public string NoOfCopies { get; set; }

        [DataMember]
        public string tcEndclientcode { get; set; }

        [DataMember]
        public string tcEndclientname { get; set; }

        [DataMember]
        public string tcStartclientcode { get; set; }

        [DataMember]
        public string tcStartclientname { get; set; }
    }
}

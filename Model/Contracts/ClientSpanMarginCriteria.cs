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
        public DateTime TransactionDate { get; set; }

        [DataMember]
        public string _OOWNCODE { get; set; }

        [DataMember]
        public int ClientAngleSelection { get; set; }

        [DataMember]
        public int PageSkipPerClient { get; set; }

        [DataMember]
        public FormTypeName FormType { get; set; }

        [DataMember]
        public int AngleSelection { get; set; }

        [DataMember]
        public int EntireAccounts { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public string ReportType { get; set; }

        [DataMember]
        public string ClientListFilter { get; set; }

        [DataMember]
        public DateTime FinDate { get; set; }

        [DataMember]
        public int NoOfCopies { get; set; }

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

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DelSharesDematCriteria
    {
        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string TransactionDate { get; set; }

        [DataMember]
        public string CashString { get; set; }

        [DataMember]
        public string FoString { get; set; }

        [DataMember]
        public string DematAngleselection { get; set; }

        [DataMember]
        public string AngleSelection { get; set; }

        [DataMember]
        public string ClientAngleSelection { get; set; }

        [DataMember]
        public string FormType { get; set; }

        [DataMember]
        public string SaudaFilter { get; set; }

        [DataMember]
        public string OperatorCriteria { get; set; }

        [DataMember]
        public string ClientFilter { get; set; }

        [DataMember]
        public string DematFilter { get; set; }

        [DataMember]
        public string ScripFilter { get; set; }

        [DataMember]
        public string NodelivFilter { get; set; }

        [DataMember]
        public string ShrinoutFilter { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string PageSkipPerClient { get; set; }

        [DataMember]
        public string SortingBy { get; set; }

        [DataMember]
        public string tcReporttype { get; set; }

        [DataMember]
        public string Booktypecode { get; set; }

        [DataMember]
        public string EntireAccounts { get; set; }

        [DataMember]
        public string Exchangecode { get; set; }

        [DataMember]
        public string NoOfCopies { get; set; }

        [DataMember]
        public string Startsettlement { get; set; }

        [DataMember]
        public string tdPoadate { get; set; }

        [DataMember]
        public string Backend { get; set; }

        [DataMember]
        public string Datasessionid { get; set; }

        [DataMember]
        public string ExchAngleSelection { get; set; }

        [DataMember]
        public string ExchDematFilter { get; set; }

        [DataMember]
        public string ExchNodelivFilter { get; set; }

        [DataMember]
        public string ExchSaudaFilter { get; set; }

        [DataMember]
        public string ExchShrinoutFilter { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public string FirmFilter { get; set; }

        [DataMember]
        public string Mainstring { get; set; }

        [DataMember]
        public string Onlymismatch { get; set; }

        [DataMember]
        public string Option { get; set; }

        [DataMember]
        public string ReportType { get; set; }

        [DataMember]
        public string ShortageCriteria { get; set; }

        [DataMember]
        public string Substring { get; set; }

        [DataMember]
        public string cDeliveryStatus { get; set; }
    }
}

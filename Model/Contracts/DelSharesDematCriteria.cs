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
        public int DematAngleselection { get; set; }

        [DataMember]
        public int AngleSelection { get; set; }

        [DataMember]
        public int ClientAngleSelection { get; set; }

        [DataMember]
        public FormTypeName FormType { get; set; }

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
        public int PageSkipPerClient { get; set; }

        [DataMember]
        public string SortingBy { get; set; }

        [DataMember]
        public string tcReporttype { get; set; }

        [DataMember]
        public string Booktypecode { get; set; }

        [DataMember]
        public int EntireAccounts { get; set; }

        [DataMember]
        public string Exchangecode { get; set; }

        [DataMember]
        public int NoOfCopies { get; set; }

        [DataMember]
        public int Startsettlement { get; set; }

        [DataMember]
        public DateTime tdPoadate { get; set; }

        [DataMember]
        public string Backend { get; set; }

        [DataMember]
        public int Datasessionid { get; set; }

        [DataMember]
        public int ExchAngleSelection { get; set; }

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
        public int Onlymismatch { get; set; }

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

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class RunningBalanceCriteria
    {
        [DataMember]
        public string AngleSelection { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string tnMarkettype { get; set; }

        [DataMember]
        public string CreditInterest { get; set; }

        [DataMember]
        public string Excludefo { get; set; }

        [DataMember]
        public string Includemargin { get; set; }

        [DataMember]
        public string Intenddate { get; set; }

        [DataMember]
        public string Intstartdate { get; set; }

        [DataMember]
        public string Productwise { get; set; }

        [DataMember]
        public string SortingBy { get; set; }

        [DataMember]
        public string PageSkipPerClient { get; set; }

        [DataMember]
        public string SelectionCriteria { get; set; }

        [DataMember]
        public string Chargeabove { get; set; }

        [DataMember]
        public string EntireAccounts { get; set; }

        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public string Setoff { get; set; }

        [DataMember]
        public string ClearBalance { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public string Ignoremutualfund { get; set; }

        [DataMember]
        public string NoOfCopies { get; set; }

        [DataMember]
        public string Receiptonrealized { get; set; }

        [DataMember]
        public string ReportType { get; set; }

        [DataMember]
        public string _SortingBy { get; set; }

        [DataMember]
        public string tnUsePaymentStop { get; set; }
    }
}

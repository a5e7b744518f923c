using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class RunningBalanceCriteria
    {
        [DataMember]
        public int AngleSelection { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public int tnMarkettype { get; set; }

        [DataMember]
        public int CreditInterest { get; set; }

        [DataMember]
        public int Excludefo { get; set; }

        [DataMember]
        public int Includemargin { get; set; }

        [DataMember]
        public string Intenddate { get; set; }

        [DataMember]
        public string Intstartdate { get; set; }

        [DataMember]
        public int Productwise { get; set; }

        [DataMember]
        public string SortingBy { get; set; }

        [DataMember]
        public int PageSkipPerClient { get; set; }

        [DataMember]
        public string SelectionCriteria { get; set; }

        [DataMember]
        public int Chargeabove { get; set; }

        [DataMember]
        public int EntireAccounts { get; set; }

        [DataMember]
        public string Exchange { get; set; }

        [DataMember]
        public int Setoff { get; set; }

        [DataMember]
        public int ClearBalance { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public int Ignoremutualfund { get; set; }

        [DataMember]
        public int NoOfCopies { get; set; }

        [DataMember]
        public int Receiptonrealized { get; set; }

        [DataMember]
        public string ReportType { get; set; }

        [DataMember]
        public string _SortingBy { get; set; }

        [DataMember]
        public int tnUsePaymentStop { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BrokTallyCriteria
    {
        [DataMember]
        public string LedgerFilter { get; set; }

        [DataMember]
        public string TransactionDate { get; set; }

        [DataMember]
        public string BillFilter { get; set; }

        [DataMember]
        public string BranchFilter { get; set; }

        [DataMember]
        public string EntireBranch { get; set; }

        [DataMember]
        public string tcCashfilter { get; set; }

        [DataMember]
        public string tcFofilter { get; set; }

        [DataMember]
        public string DoDate { get; set; }

        [DataMember]
        public string InterSetDate { get; set; }

        [DataMember]
        public string tnAngleselection { get; set; }

        [DataMember]
        public string tnIncludecustodian { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public string NoOfCopies { get; set; }

        [DataMember]
        public string ReportType { get; set; }
    }
}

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
        public DateTime TransactionDate { get; set; }

        [DataMember]
        public string BillFilter { get; set; }

        [DataMember]
        public string BranchFilter { get; set; }

        [DataMember]
        public bool EntireBranch { get; set; }

        [DataMember]
        public string tcCashfilter { get; set; }

        [DataMember]
        public string tcFofilter { get; set; }

        [DataMember]
        public DateTime DoDate { get; set; }

        [DataMember]
        public DateTime InterSetDate { get; set; }

        [DataMember]
        public int tnAngleselection { get; set; }

        [DataMember]
        public int tnIncludecustodian { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public short NoOfCopies { get; set; }

        [DataMember]
        public string ReportType { get; set; }
    }
}

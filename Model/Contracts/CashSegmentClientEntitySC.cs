using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CashSegmentClientEntitySC
    {
        [DataMember]
        public int AngleSelection { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string ReportType { get; set; }

        [DataMember]
        public DateTime EndDate { get; set; }

        [DataMember]
        public DateTime StartDate { get; set; }

        [DataMember]
        public string BrCode { get; set; }

        [DataMember]
        public string CTERMCODE { get; set; }

        [DataMember]
        public int EntireAccounts { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public DateTime MktDate { get; set; }

        [DataMember]
        public int ProductCode { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CashSegmentClientEntitySC
    {
        [DataMember]
        public string AngleSelection { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string ReportType { get; set; }

        [DataMember]
        public string EndDate { get; set; }

        [DataMember]
        public string StartDate { get; set; }

        [DataMember]
        public string BrCode { get; set; }

        [DataMember]
        public string CTERMCODE { get; set; }

        [DataMember]
        public string EntireAccounts { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public string MktDate { get; set; }

        [DataMember]
        public string ProductCode { get; set; }
    }
}

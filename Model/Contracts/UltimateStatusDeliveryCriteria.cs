using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class UltimateStatusDeliveryCriteria
    {
        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public int AngleSelection { get; set; }

        [DataMember]
        public string BrCode { get; set; }

        [DataMember]
        public string ProductCode { get; set; }

        [DataMember]
        public FormTypeName FormType { get; set; }

        [DataMember]
        public int ClientAngleSelection { get; set; }

        [DataMember]
        public int EntireAccounts { get; set; }

        [DataMember]
        public DateTime POADate { get; set; }

        [DataMember]
        public string FirmNumber { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string ClientFilter { get; set; }

        [DataMember]
        public int Onlymismatch { get; set; }

        [DataMember]
        public int OpCriteria { get; set; }

        [DataMember]
        public string ScripFilter { get; set; }

        [DataMember]
        public int CurrentFirm { get; set; }

        [DataMember]
        public int PageSkipPerClient { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public bool IsDashBoad { get; set; }

        [DataMember]
        public int NoOfCopies { get; set; }

        [DataMember]
        public string ReportType { get; set; }

        [DataMember]
        public string SortingBy { get; set; }
    }
}

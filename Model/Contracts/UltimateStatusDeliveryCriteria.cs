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
        public string AngleSelection { get; set; }

        [DataMember]
        public string BrCode { get; set; }

        [DataMember]
        public string ProductCode { get; set; }

        [DataMember]
        public string FormType { get; set; }

        [DataMember]
        public string ClientAngleSelection { get; set; }

        [DataMember]
        public string EntireAccounts { get; set; }

        [DataMember]
        public string POADate { get; set; }

        [DataMember]
        public string FirmNumber { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string ClientFilter { get; set; }

        [DataMember]
        public string Onlymismatch { get; set; }

        [DataMember]
        public string OpCriteria { get; set; }

        [DataMember]
        public string ScripFilter { get; set; }

        [DataMember]
        public string CurrentFirm { get; set; }

        [DataMember]
        public string PageSkipPerClient { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public string IsDashBoad { get; set; }

        [DataMember]
        public string NoOfCopies { get; set; }

        [DataMember]
        public string ReportType { get; set; }

        [DataMember]
        public string SortingBy { get; set; }
    }
}

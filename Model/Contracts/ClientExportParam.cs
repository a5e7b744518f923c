using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientExportParam
    {
        [DataMember]
        public string FTApiDirectExp { get; set; }

        [DataMember]
        public string activeClient { get; set; }

        [DataMember]
        public string autoSurveillance { get; set; }

        [DataMember]
        public string globalOfflineClient { get; set; }

        [DataMember]
        public string globalOnlineClient { get; set; }

        [DataMember]
        public string internetClient { get; set; }

        [DataMember]
        public string optionSelected { get; set; }

        [DataMember]
        public string spanMargin { get; set; }

        [DataMember]
        public string surveillance { get; set; }

        [DataMember]
        public string tnClientvalidation { get; set; }

        [DataMember]
        public string tnConverttoonline { get; set; }

        [DataMember]
        public string tnMarginexportindicator { get; set; }

        [DataMember]
        public string uccConfirmation { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string IgnoreFirmNumber { get; set; }

        [DataMember]
        public string endDate { get; set; }

        [DataMember]
        public string entireBranches { get; set; }

        [DataMember]
        public string entireClient { get; set; }

        [DataMember]
        public string exportCriteria { get; set; }

        [DataMember]
        public string exportDataFor { get; set; }

        [DataMember]
        public string firmSelection { get; set; }

        [DataMember]
        public string startDate { get; set; }

        [DataMember]
        public string tcOptionType { get; set; }

        [DataMember]
        public string timeSelection { get; set; }

        [DataMember]
        public string tnSecurityPOA { get; set; }

        [DataMember]
        public string tnUserDefined { get; set; }

        [DataMember]
        public string tnUserdefined1 { get; set; }

        [DataMember]
        public string transactionDate { get; set; }

        [DataMember]
        public string versionControl { get; set; }
    }
}

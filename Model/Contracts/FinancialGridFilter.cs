using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FinancialGridFilter
    {
        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string strSub { get; set; }

        [DataMember]
        public string EndDate { get; set; }

        [DataMember]
        public string StartDate { get; set; }

        [DataMember]
        public string AngleSelection { get; set; }

        [DataMember]
        public string PreFinancialYear { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string IgnoreFirmNumber { get; set; }

        [DataMember]
        public string FirmCodes { get; set; }

        [DataMember]
        public string ExchangeName { get; set; }

        [DataMember]
        public string IgnoreExchange { get; set; }

        [DataMember]
        public string PerticularBranch { get; set; }

        [DataMember]
        public string strBackEnd { get; set; }

        [DataMember]
        public string strDbFalias { get; set; }

        [DataMember]
        public string strMain { get; set; }

        [DataMember]
        public string OnlyClient { get; set; }

        [DataMember]
        public string PerticularExchange { get; set; }

        [DataMember]
        public string SortingBy { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public string tnOnlyactiveclients { get; set; }

        [DataMember]
        public string DataSessionID { get; set; }

        [DataMember]
        public string IgnoreStartDate { get; set; }

        [DataMember]
        public string tnEconfirmFlag { get; set; }

        [DataMember]
        public string ShowPageNumber { get; set; }

        [DataMember]
        public string tcCDSL_Software { get; set; }

        [DataMember]
        public string tcNSDL_Software { get; set; }

        [DataMember]
        public string tnIncldeDPBalance { get; set; }

        [DataMember]
        public string tnSkipPage { get; set; }

        [DataMember]
        public string OptionType { get; set; }

        [DataMember]
        public string lstList { get; set; }

        [DataMember]
        public string lstpOutPutLst { get; set; }

        [DataMember]
        public string tnAuthSignEveryPage { get; set; }

        [DataMember]
        public string OptionName { get; set; }

        [DataMember]
        public string SendOuput { get; set; }

        [DataMember]
        public string tnFinanceDematDos { get; set; }
    }
}

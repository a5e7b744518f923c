using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class FinanceFilterCriteria
    {
        [DataMember]
        public string ExchangeName { get; set; }

        [DataMember]
        public string EntireExchange { get; set; }

        [DataMember]
        public string PrintWithoutTxn { get; set; }

        [DataMember]
        public string SebiNumber { get; set; }

        [DataMember]
        public string StartCode { get; set; }

        [DataMember]
        public string EndDate { get; set; }

        [DataMember]
        public string FinConfirmation { get; set; }

        [DataMember]
        public string IgnoreFirmNumber { get; set; }

        [DataMember]
        public string SegmentName { get; set; }

        [DataMember]
        public string StartDate { get; set; }

        [DataMember]
        public string Criteria { get; set; }

        [DataMember]
        public string EndCode { get; set; }

        [DataMember]
        public string SplMsg { get; set; }

        [DataMember]
        public string EntireBranch { get; set; }

        [DataMember]
        public string GroupSelection { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public string EntireOperation { get; set; }

        [DataMember]
        public string IncludeMargin { get; set; }

        [DataMember]
        public string OperationName { get; set; }

        [DataMember]
        public string ProductSelection { get; set; }

        [DataMember]
        public string SortingBy { get; set; }

        [DataMember]
        public string ProductName { get; set; }

        [DataMember]
        public string AngleSelectionClient { get; set; }

        [DataMember]
        public string CriteriaEnum { get; set; }

        [DataMember]
        public string EntireSegment { get; set; }

        [DataMember]
        public string GroupName { get; set; }

        [DataMember]
        public string QueryFilterCriteria { get; set; }

        [DataMember]
        public string EntireAccounts { get; set; }

        [DataMember]
        public string ExcludeEConfirmation { get; set; }

        [DataMember]
        public string SingleLineNarr { get; set; }

        [DataMember]
        public string FileType { get; set; }

        [DataMember]
        public string OnlyClient { get; set; }

        [DataMember]
        public string ProductCode { get; set; }

        [DataMember]
        public string tnParticularExchange { get; set; }

        [DataMember]
        public string DatFilePath { get; set; }

        [DataMember]
        public string EnableProduct { get; set; }

        [DataMember]
        public string UDSSelected { get; set; }

        [DataMember]
        public string ConfirmStatement { get; set; }

        [DataMember]
        public string EnableExchange { get; set; }

        [DataMember]
        public string InternalCode { get; set; }

        [DataMember]
        public string NamingConvention { get; set; }

        [DataMember]
        public string ShowLedgerDetails { get; set; }

        [DataMember]
        public string AlphaSel { get; set; }

        [DataMember]
        public string ClientNameFrom { get; set; }

        [DataMember]
        public string ClientNameTo { get; set; }

        [DataMember]
        public string DataCriteria { get; set; }

        [DataMember]
        public string EnableBranch { get; set; }

        [DataMember]
        public string EnableClient { get; set; }

        [DataMember]
        public string EnableGroup { get; set; }

        [DataMember]
        public string EnableOperation { get; set; }

        [DataMember]
        public string EnableSegment { get; set; }

        [DataMember]
        public string EntAcc { get; set; }

        [DataMember]
        public string EntireAlphabeticalSelect { get; set; }

        [DataMember]
        public string EntireRange { get; set; }

        [DataMember]
        public string FDEntireExchange { get; set; }

        [DataMember]
        public string FDExchange { get; set; }

        [DataMember]
        public string FamilySelection { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public string FirmCodes { get; set; }

        [DataMember]
        public string FromName { get; set; }

        [DataMember]
        public string IncludeBeneficiary { get; set; }

        [DataMember]
        public string NoOfCopies { get; set; }

        [DataMember]
        public string OrderBy { get; set; }

        [DataMember]
        public string PdfOnly { get; set; }

        [DataMember]
        public string RangeSelected { get; set; }

        [DataMember]
        public string SendOutPutTo { get; set; }

        [DataMember]
        public string ToName { get; set; }

        [DataMember]
        public string UDSString { get; set; }

        [DataMember]
        public string redAlpha { get; set; }

        [DataMember]
        public string PageSkipPerClient { get; set; }

        [DataMember]
        public string tcFileType { get; set; }
    }
}

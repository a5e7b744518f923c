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
        public int EntireExchange { get; set; }

        [DataMember]
        public int PrintWithoutTxn { get; set; }

        [DataMember]
        public string SebiNumber { get; set; }

        [DataMember]
        public string StartCode { get; set; }

        [DataMember]
        public DateTime EndDate { get; set; }

        [DataMember]
        public int FinConfirmation { get; set; }

        [DataMember]
        public int IgnoreFirmNumber { get; set; }

        [DataMember]
        public string SegmentName { get; set; }

        [DataMember]
        public DateTime StartDate { get; set; }

        [DataMember]
        public string Criteria { get; set; }

        [DataMember]
        public string EndCode { get; set; }

        [DataMember]
        public string SplMsg { get; set; }

        [DataMember]
        public int EntireBranch { get; set; }

        [DataMember]
        public int GroupSelection { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public int EntireOperation { get; set; }

        [DataMember]
        public int IncludeMargin { get; set; }

        [DataMember]
        public string OperationName { get; set; }

        [DataMember]
        public int ProductSelection { get; set; }

        [DataMember]
        public string SortingBy { get; set; }

        [DataMember]
        public string ProductName { get; set; }

        [DataMember]
        public int AngleSelectionClient { get; set; }

        [DataMember]
        public ClientCriteria CriteriaEnum { get; set; }

        [DataMember]
        public int EntireSegment { get; set; }

        [DataMember]
        public string GroupName { get; set; }

        [DataMember]
        public int QueryFilterCriteria { get; set; }

        [DataMember]
        public int EntireAccounts { get; set; }

        [DataMember]
        public int ExcludeEConfirmation { get; set; }

        [DataMember]
        public int SingleLineNarr { get; set; }

        [DataMember]
        public int FileType { get; set; }

        [DataMember]
        public int OnlyClient { get; set; }

        [DataMember]
        public int ProductCode { get; set; }

        [DataMember]
        public int tnParticularExchange { get; set; }

        [DataMember]
        public string DatFilePath { get; set; }

        [DataMember]
        public bool EnableProduct { get; set; }

        [DataMember]
        public int UDSSelected { get; set; }

        [DataMember]
        public int ConfirmStatement { get; set; }

        [DataMember]
        public bool EnableExchange { get; set; }

        [DataMember]
        public string InternalCode { get; set; }

        [DataMember]
        public string NamingConvention { get; set; }

        [DataMember]
        public int ShowLedgerDetails { get; set; }

        [DataMember]
        public int AlphaSel { get; set; }

        [DataMember]
        public string ClientNameFrom { get; set; }

        [DataMember]
        public string ClientNameTo { get; set; }

        [DataMember]
        public string DataCriteria { get; set; }

        [DataMember]
        public bool EnableBranch { get; set; }

        [DataMember]
        public bool EnableClient { get; set; }

        [DataMember]
        public bool EnableGroup { get; set; }

        [DataMember]
        public bool EnableOperation { get; set; }

        [DataMember]
        public bool EnableSegment { get; set; }

        [DataMember]
        public int EntAcc { get; set; }

        [DataMember]
        public int EntireAlphabeticalSelect { get; set; }

        [DataMember]
        public int EntireRange { get; set; }

        [DataMember]
        public int FDEntireExchange { get; set; }

        [DataMember]
        public string FDExchange { get; set; }

        [DataMember]
        public int FamilySelection { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public string FirmCodes { get; set; }

        [DataMember]
        public string FromName { get; set; }

        [DataMember]
        public int IncludeBeneficiary { get; set; }

        [DataMember]
        public int NoOfCopies { get; set; }

        [DataMember]
        public int OrderBy { get; set; }

        [DataMember]
        public bool PdfOnly { get; set; }

        [DataMember]
        public int RangeSelected { get; set; }

        [DataMember]
        public string SendOutPutTo { get; set; }

        [DataMember]
        public string ToName { get; set; }

        [DataMember]
        public string UDSString { get; set; }

        [DataMember]
        public int redAlpha { get; set; }

        [DataMember]
        public int PageSkipPerClient { get; set; }

        [DataMember]
        public string tcFileType { get; set; }
    }
}

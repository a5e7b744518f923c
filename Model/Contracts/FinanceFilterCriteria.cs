/*
 * Filter object for report runs. Every property stores its value in a private m_ field through the
 * inherited SetValue, which receives the field by reference, the incoming value and the property's
 * own name as a string. Only the properties carry [DataMember], so the m_ fields are not
 * serialized directly; DataContractSerializer fills the object by calling each setter, which means
 * SetValue also runs during deserialization. Selections are spread over bool Enable* flags, int
 * Entire* switches and name strings, none with defaults: an unset int reads 0, a bool false, a
 * string null and a DateTime DateTime.MinValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// SetValue comes from the self-typed base ModelBase&lt;FinanceFilterCriteria&gt;, and every
    /// setter below depends on it.
    /// </summary>
    [DataContract]
    public class FinanceFilterCriteria : ModelBase<FinanceFilterCriteria>
    {
        /// <summary>
        /// This is the backing field for ExchangeName. Every m_ field is meant to be written
        /// through its property's SetValue call, so code in this class that assigns a field
        /// directly skips whatever SetValue does.
        /// </summary>
        private string m_ExchangeName;

        [DataMember]
        public string ExchangeName
        {
            get { return m_ExchangeName; }
            // The string literal is the only thing linking this call to its property. A rename
            // must update it by hand, or the literal names a property that no longer exists.
            set { SetValue(ref m_ExchangeName, value, "ExchangeName"); }
        }

        /// <summary>
        /// EntireExchange is an int switch, not a bool, and it sits beside ExchangeName and
        /// EnableExchange. The class does not tie these three together, so callers must keep them
        /// consistent.
        /// </summary>
        private int m_EntireExchange;

        [DataMember]
        public int EntireExchange
        {
            get { return m_EntireExchange; }
            set { SetValue(ref m_EntireExchange, value, "EntireExchange"); }
        }

        private int m_PrintWithoutTxn;

        [DataMember]
        public int PrintWithoutTxn
        {
            get { return m_PrintWithoutTxn; }
            set { SetValue(ref m_PrintWithoutTxn, value, "PrintWithoutTxn"); }
        }

        private string m_SebiNumber;

        [DataMember]
        public string SebiNumber
        {
            get { return m_SebiNumber; }
            set { SetValue(ref m_SebiNumber, value, "SebiNumber"); }
        }

        /// <summary>
        /// StartCode and EndCode bound a code range as plain strings, and nothing here checks that
        /// StartCode sorts before EndCode or that either one is set.
        /// </summary>
        private string m_StartCode;

        [DataMember]
        public string StartCode
        {
            get { return m_StartCode; }
            set { SetValue(ref m_StartCode, value, "StartCode"); }
        }

        private DateTime m_EndDate;

        [DataMember]
        public DateTime EndDate
        {
            get { return m_EndDate; }
            set { SetValue(ref m_EndDate, value, "EndDate"); }
        }

        /// <summary>
        /// FinConfirmation, ConfirmStatement and ExcludeEConfirmation are three unrelated int
        /// members; setting one does not change the others.
        /// </summary>
        private int m_FinConfirmation;

        [DataMember]
        public int FinConfirmation
        {
            get { return m_FinConfirmation; }
            set { SetValue(ref m_FinConfirmation, value, "FinConfirmation"); }
        }

        /// <summary>
        /// IgnoreFirmNumber (int) and FirmCodes (string) are stored independently, so FirmCodes is
        /// not cleared when this switch is set.
        /// </summary>
        private int m_IgnoreFirmNumber;

        [DataMember]
        public int IgnoreFirmNumber
        {
            get { return m_IgnoreFirmNumber; }
            set { SetValue(ref m_IgnoreFirmNumber, value, "IgnoreFirmNumber"); }
        }

        private string m_SegmentName;

        [DataMember]
        public string SegmentName
        {
            get { return m_SegmentName; }
            set { SetValue(ref m_SegmentName, value, "SegmentName"); }
        }

        /// <summary>
        /// StartDate and EndDate are independent DateTime values. Nothing here requires StartDate
        /// to fall on or before EndDate, and either one left unset reads DateTime.MinValue.
        /// </summary>
        private DateTime m_StartDate;

        [DataMember]
        public DateTime StartDate
        {
            get { return m_StartDate; }
            set { SetValue(ref m_StartDate, value, "StartDate"); }
        }

        private string m_Criteria;

        [DataMember]
        public string Criteria
        {
            get { return m_Criteria; }
            set { SetValue(ref m_Criteria, value, "Criteria"); }
        }

        private string m_EndCode;

        [DataMember]
        public string EndCode
        {
            get { return m_EndCode; }
            set { SetValue(ref m_EndCode, value, "EndCode"); }
        }

        private string m_SplMsg;

        [DataMember]
        public string SplMsg
        {
            get { return m_SplMsg; }
            set { SetValue(ref m_SplMsg, value, "SplMsg"); }
        }

        /// <summary>
        /// EntireBranch, EnableBranch and BranchCode are three separate members, so a nonzero
        /// EntireBranch does not clear BranchCode.
        /// </summary>
        private int m_EntireBranch;

        [DataMember]
        public int EntireBranch
        {
            get { return m_EntireBranch; }
            set { SetValue(ref m_EntireBranch, value, "EntireBranch"); }
        }

        private int m_GroupSelection;

        [DataMember]
        public int GroupSelection
        {
            get { return m_GroupSelection; }
            set { SetValue(ref m_GroupSelection, value, "GroupSelection"); }
        }

        private string m_BranchCode;

        [DataMember]
        public string BranchCode
        {
            get { return m_BranchCode; }
            set { SetValue(ref m_BranchCode, value, "BranchCode"); }
        }

        private int m_EntireOperation;

        [DataMember]
        public int EntireOperation
        {
            get { return m_EntireOperation; }
            set { SetValue(ref m_EntireOperation, value, "EntireOperation"); }
        }

        /// <summary>
        /// IncludeMargin and IncludeBeneficiary are int switches, so values other than 0 and 1 are
        /// stored as given.
        /// </summary>
        private int m_IncludeMargin;

        [DataMember]
        public int IncludeMargin
        {
            get { return m_IncludeMargin; }
            set { SetValue(ref m_IncludeMargin, value, "IncludeMargin"); }
        }

        private string m_OperationName;

        [DataMember]
        public string OperationName
        {
            get { return m_OperationName; }
            set { SetValue(ref m_OperationName, value, "OperationName"); }
        }

        private int m_ProductSelection;

        [DataMember]
        public int ProductSelection
        {
            get { return m_ProductSelection; }
            set { SetValue(ref m_ProductSelection, value, "ProductSelection"); }
        }

        /// <summary>
        /// SortingBy (string) and OrderBy (int) are two separate ordering members; neither is
        /// derived from the other.
        /// </summary>
        private string m_SortingBy;

        [DataMember]
        public string SortingBy
        {
            get { return m_SortingBy; }
            set { SetValue(ref m_SortingBy, value, "SortingBy"); }
        }

        private string m_ProductName;

        [DataMember]
        public string ProductName
        {
            get { return m_ProductName; }
            set { SetValue(ref m_ProductName, value, "ProductName"); }
        }

        private int m_AngleSelectionClient;

        [DataMember]
        public int AngleSelectionClient
        {
            get { return m_AngleSelectionClient; }
            set { SetValue(ref m_AngleSelectionClient, value, "AngleSelectionClient"); }
        }

        /// <summary>
        /// CriteriaEnum is typed as ClientCriteria and lives beside the free-text Criteria and
        /// DataCriteria strings. All three are stored separately, and none is computed from
        /// another. An unset enum holds its zero value, which need not be a named member.
        /// </summary>
        private ClientCriteria m_CriteriaEnum;

        [DataMember]
        public ClientCriteria CriteriaEnum
        {
            get { return m_CriteriaEnum; }
            set { SetValue(ref m_CriteriaEnum, value, "CriteriaEnum"); }
        }

        private int m_EntireSegment;

        [DataMember]
        public int EntireSegment
        {
            get { return m_EntireSegment; }
            set { SetValue(ref m_EntireSegment, value, "EntireSegment"); }
        }

        private string m_GroupName;

        [DataMember]
        public string GroupName
        {
            get { return m_GroupName; }
            set { SetValue(ref m_GroupName, value, "GroupName"); }
        }

        /// <summary>
        /// QueryFilterCriteria is an int kept apart from the string Criteria, so changing one
        /// leaves the other as it was.
        /// </summary>
        private int m_QueryFilterCriteria;

        [DataMember]
        public int QueryFilterCriteria
        {
            get { return m_QueryFilterCriteria; }
            set { SetValue(ref m_QueryFilterCriteria, value, "QueryFilterCriteria"); }
        }

        private int m_EntireAccounts;

        [DataMember]
        public int EntireAccounts
        {
            get { return m_EntireAccounts; }
            set { SetValue(ref m_EntireAccounts, value, "EntireAccounts"); }
        }

        private int m_ExcludeEConfirmation;

        [DataMember]
        public int ExcludeEConfirmation
        {
            get { return m_ExcludeEConfirmation; }
            set { SetValue(ref m_ExcludeEConfirmation, value, "ExcludeEConfirmation"); }
        }

        private int m_SingleLineNarr;

        [DataMember]
        public int SingleLineNarr
        {
            get { return m_SingleLineNarr; }
            set { SetValue(ref m_SingleLineNarr, value, "SingleLineNarr"); }
        }

        /// <summary>
        /// FileType (int) and tcFileType (string) have separate storage, so setting one does not
        /// update the other.
        /// </summary>
        private int m_FileType;

        [DataMember]
        public int FileType
        {
            get { return m_FileType; }
            set { SetValue(ref m_FileType, value, "FileType"); }
        }

        private int m_OnlyClient;

        [DataMember]
        public int OnlyClient
        {
            get { return m_OnlyClient; }
            set { SetValue(ref m_OnlyClient, value, "OnlyClient"); }
        }

        private int m_ProductCode;

        [DataMember]
        public int ProductCode
        {
            get { return m_ProductCode; }
            set { SetValue(ref m_ProductCode, value, "ProductCode"); }
        }

        /// <summary>
        /// tnParticularExchange keeps its lowercase tn prefix, and the data member name follows
        /// that exact spelling, so a sender must match it character for character.
        /// </summary>
        private int m_tnParticularExchange;

        [DataMember]
        public int tnParticularExchange
        {
            get { return m_tnParticularExchange; }
            set { SetValue(ref m_tnParticularExchange, value, "tnParticularExchange"); }
        }

        /// <summary>
        /// DatFilePath and FileName are plain strings; the class does no path joining and no
        /// existence check.
        /// </summary>
        private string m_DatFilePath;

        [DataMember]
        public string DatFilePath
        {
            get { return m_DatFilePath; }
            set { SetValue(ref m_DatFilePath, value, "DatFilePath"); }
        }

        /// <summary>
        /// The Enable* members are bools while the Entire* members are ints. The class enforces no
        /// link between an Enable flag and any Entire switch or name string.
        /// </summary>
        private bool m_EnableProduct;

        [DataMember]
        public bool EnableProduct
        {
            get { return m_EnableProduct; }
            set { SetValue(ref m_EnableProduct, value, "EnableProduct"); }
        }

        private int m_UDSSelected;

        [DataMember]
        public int UDSSelected
        {
            get { return m_UDSSelected; }
            set { SetValue(ref m_UDSSelected, value, "UDSSelected"); }
        }

        private int m_ConfirmStatement;

        [DataMember]
        public int ConfirmStatement
        {
            get { return m_ConfirmStatement; }
            set { SetValue(ref m_ConfirmStatement, value, "ConfirmStatement"); }
        }

        private bool m_EnableExchange;

        [DataMember]
        public bool EnableExchange
        {
            get { return m_EnableExchange; }
            set { SetValue(ref m_EnableExchange, value, "EnableExchange"); }
        }

        private string m_InternalCode;

        [DataMember]
        public string InternalCode
        {
            get { return m_InternalCode; }
            set { SetValue(ref m_InternalCode, value, "InternalCode"); }
        }

        private string m_NamingConvention;

        [DataMember]
        public string NamingConvention
        {
            get { return m_NamingConvention; }
            set { SetValue(ref m_NamingConvention, value, "NamingConvention"); }
        }

        private int m_ShowLedgerDetails;

        [DataMember]
        public int ShowLedgerDetails
        {
            get { return m_ShowLedgerDetails; }
            set { SetValue(ref m_ShowLedgerDetails, value, "ShowLedgerDetails"); }
        }

        /// <summary>
        /// AlphaSel, EntireAlphabeticalSelect and redAlpha are three separate ints, and none is
        /// computed from the others.
        /// </summary>
        private int m_AlphaSel;

        [DataMember]
        public int AlphaSel
        {
            get { return m_AlphaSel; }
            set { SetValue(ref m_AlphaSel, value, "AlphaSel"); }
        }

        /// <summary>
        /// ClientNameFrom/ClientNameTo and FromName/ToName are two independent pairs of name bounds
        /// that share no storage, and neither pair is checked for order.
        /// </summary>
        private string m_ClientNameFrom;

        [DataMember]
        public string ClientNameFrom
        {
            get { return m_ClientNameFrom; }
            set { SetValue(ref m_ClientNameFrom, value, "ClientNameFrom"); }
        }

        private string m_ClientNameTo;

        [DataMember]
        public string ClientNameTo
        {
            get { return m_ClientNameTo; }
            set { SetValue(ref m_ClientNameTo, value, "ClientNameTo"); }
        }

        private string m_DataCriteria;

        [DataMember]
        public string DataCriteria
        {
            get { return m_DataCriteria; }
            set { SetValue(ref m_DataCriteria, value, "DataCriteria"); }
        }

        private bool m_EnableBranch;

        [DataMember]
        public bool EnableBranch
        {
            get { return m_EnableBranch; }
            set { SetValue(ref m_EnableBranch, value, "EnableBranch"); }
        }

        private bool m_EnableClient;

        [DataMember]
        public bool EnableClient
        {
            get { return m_EnableClient; }
            set { SetValue(ref m_EnableClient, value, "EnableClient"); }
        }

        private bool m_EnableGroup;

        [DataMember]
        public bool EnableGroup
        {
            get { return m_EnableGroup; }
            set { SetValue(ref m_EnableGroup, value, "EnableGroup"); }
        }

        private bool m_EnableOperation;

        [DataMember]
        public bool EnableOperation
        {
            get { return m_EnableOperation; }
            set { SetValue(ref m_EnableOperation, value, "EnableOperation"); }
        }

        private bool m_EnableSegment;

        [DataMember]
        public bool EnableSegment
        {
            get { return m_EnableSegment; }
            set { SetValue(ref m_EnableSegment, value, "EnableSegment"); }
        }

        /// <summary>
        /// EntAcc and EntireAccounts are separate members with their own fields, so writing one
        /// leaves the other unchanged.
        /// </summary>
        private int m_EntAcc;

        [DataMember]
        public int EntAcc
        {
            get { return m_EntAcc; }
            set { SetValue(ref m_EntAcc, value, "EntAcc"); }
        }

        private int m_EntireAlphabeticalSelect;

        [DataMember]
        public int EntireAlphabeticalSelect
        {
            get { return m_EntireAlphabeticalSelect; }
            set { SetValue(ref m_EntireAlphabeticalSelect, value, "EntireAlphabeticalSelect"); }
        }

        private int m_EntireRange;

        [DataMember]
        public int EntireRange
        {
            get { return m_EntireRange; }
            set { SetValue(ref m_EntireRange, value, "EntireRange"); }
        }

        /// <summary>
        /// FDEntireExchange and FDExchange have the same shape as EntireExchange and ExchangeName
        /// but keep their own fields, so the two pairs can differ.
        /// </summary>
        private int m_FDEntireExchange;

        [DataMember]
        public int FDEntireExchange
        {
            get { return m_FDEntireExchange; }
            set { SetValue(ref m_FDEntireExchange, value, "FDEntireExchange"); }
        }

        private string m_FDExchange;

        [DataMember]
        public string FDExchange
        {
            get { return m_FDExchange; }
            set { SetValue(ref m_FDExchange, value, "FDExchange"); }
        }

        private int m_FamilySelection;

        [DataMember]
        public int FamilySelection
        {
            get { return m_FamilySelection; }
            set { SetValue(ref m_FamilySelection, value, "FamilySelection"); }
        }

        private string m_FileName;

        [DataMember]
        public string FileName
        {
            get { return m_FileName; }
            set { SetValue(ref m_FileName, value, "FileName"); }
        }

        private string m_FirmCodes;

        [DataMember]
        public string FirmCodes
        {
            get { return m_FirmCodes; }
            set { SetValue(ref m_FirmCodes, value, "FirmCodes"); }
        }

        private string m_FromName;

        [DataMember]
        public string FromName
        {
            get { return m_FromName; }
            set { SetValue(ref m_FromName, value, "FromName"); }
        }

        private int m_IncludeBeneficiary;

        [DataMember]
        public int IncludeBeneficiary
        {
            get { return m_IncludeBeneficiary; }
            set { SetValue(ref m_IncludeBeneficiary, value, "IncludeBeneficiary"); }
        }

        /// <summary>
        /// NoOfCopies is an unconstrained int, so zero or negative values are stored as given.
        /// </summary>
        private int m_NoOfCopies;

        [DataMember]
        public int NoOfCopies
        {
            get { return m_NoOfCopies; }
            set { SetValue(ref m_NoOfCopies, value, "NoOfCopies"); }
        }

        private int m_OrderBy;

        [DataMember]
        public int OrderBy
        {
            get { return m_OrderBy; }
            set { SetValue(ref m_OrderBy, value, "OrderBy"); }
        }

        /// <summary>
        /// PdfOnly is a bool while SendOutPutTo is a free string; both are stored as given and
        /// never checked against each other.
        /// </summary>
        private bool m_PdfOnly;

        [DataMember]
        public bool PdfOnly
        {
            get { return m_PdfOnly; }
            set { SetValue(ref m_PdfOnly, value, "PdfOnly"); }
        }

        private int m_RangeSelected;

        [DataMember]
        public int RangeSelected
        {
            get { return m_RangeSelected; }
            set { SetValue(ref m_RangeSelected, value, "RangeSelected"); }
        }

        private string m_SendOutPutTo;

        [DataMember]
        public string SendOutPutTo
        {
            get { return m_SendOutPutTo; }
            set { SetValue(ref m_SendOutPutTo, value, "SendOutPutTo"); }
        }

        private string m_ToName;

        [DataMember]
        public string ToName
        {
            get { return m_ToName; }
            set { SetValue(ref m_ToName, value, "ToName"); }
        }

        /// <summary>
        /// UDSString and UDSSelected are stored separately, so a nonzero UDSSelected does not
        /// require UDSString to be set.
        /// </summary>
        private string m_UDSString;

        [DataMember]
        public string UDSString
        {
            get { return m_UDSString; }
            set { SetValue(ref m_UDSString, value, "UDSString"); }
        }

        /// <summary>
        /// redAlpha starts in lowercase, and data member names keep that spelling, so a sender
        /// using RedAlpha would not fill it.
        /// </summary>
        private int m_redAlpha;

        [DataMember]
        public int redAlpha
        {
            get { return m_redAlpha; }
            set { SetValue(ref m_redAlpha, value, "redAlpha"); }
        }

        /// <summary>
        /// PageSkipPerClient, like NoOfCopies, accepts any int, including 0 and negative numbers.
        /// </summary>
        private int m_PageSkipPerClient;

        [DataMember]
        public int PageSkipPerClient
        {
            get { return m_PageSkipPerClient; }
            set { SetValue(ref m_PageSkipPerClient, value, "PageSkipPerClient"); }
        }

        /// <summary>
        /// Like every other string member, this reads null when the sender omits it, because no
        /// constructor or initializer supplies a value.
        /// </summary>
        private string m_tcFileType;

        [DataMember]
        public string tcFileType
        {
            get { return m_tcFileType; }
            set { SetValue(ref m_tcFileType, value, "tcFileType"); }
        }
    }
}

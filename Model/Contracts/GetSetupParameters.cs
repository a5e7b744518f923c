/*
 * Serializable data contract that carries a large flat set of setup values in one object, with no
 * methods and no links between members. Most members are strings, with DateTime, int and long
 * values mixed in. Flags, times of day and paths are all plain text, so this type does no parsing
 * or validation. Several names appear twice, once with a leading underscore; each pair is two
 * separate members that can hold different values, sometimes of different types.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetSetupParameters
    {
        [DataMember]
        public string CFaYear { get; set; }

        /// <summary>
        /// A non-nullable DateTime, so an absent element deserializes as DateTime.MinValue. Nothing
        /// here checks that DFinancialStartDate is not after DFinancialEndDate.
        /// </summary>
        [DataMember]
        public DateTime DFinancialStartDate { get; set; }

        [DataMember]
        public DateTime DFinancialEndDate { get; set; }

        /// <summary>
        /// CDelRequestEndTime, cPledgerequeststarttime and cPledgerequestendtime are strings, so
        /// this type enforces no time format and no ordering between start and end.
        /// </summary>
        [DataMember]
        public string CDelRequestEndTime { get; set; }

        [DataMember]
        public string cPledgerequeststarttime { get; set; }

        [DataMember]
        public string cPledgerequestendtime { get; set; }

        [DataMember]
        public string cUccregdcutofftime { get; set; }

        /// <summary>
        /// _DLDStartDate is its own member, separate from DLDStartDate further down. Setting one
        /// leaves the other unchanged, and each is serialized under its own name.
        /// </summary>
        [DataMember]
        public DateTime _DLDStartDate { get; set; }

        /// <summary>
        /// A long, not an int, so it can hold values above int.MaxValue (2,147,483,647);
        /// NNbfcMinimumBalance, NSEBIMTFNETWORTH and NNbfcNetWorth are long as well.
        /// </summary>
        [DataMember]
        public long NNbfcBreakupValue { get; set; }

        /// <summary>
        /// CBackupDrive and the path members (CChequePath, CNeftPath, CPathForCams, CTransferPath
        /// and the CSTPPath members) are plain strings, and nothing here checks them.
        /// </summary>
        [DataMember]
        public string CBackupDrive { get; set; }

        [DataMember]
        public string CIGNOREPANVERIFICATION { get; set; }

        /// <summary>
        /// CNFDEndTime and CNFDStartTime are both strings, so this type does not check that the
        /// start comes before the end.
        /// </summary>
        [DataMember]
        public string CNFDEndTime { get; set; }

        [DataMember]
        public string CNFDStartTime { get; set; }

        [DataMember]
        public string CNewVersion { get; set; }

        [DataMember]
        public DateTime DGlobalEndDate { get; set; }

        [DataMember]
        public DateTime DGlobalStartDate { get; set; }

        [DataMember]
        public long NNbfcMinimumBalance { get; set; }

        [DataMember]
        public long NSEBIMTFNETWORTH { get; set; }

        [DataMember]
        public string CASPEmail { get; set; }

        [DataMember]
        public string CAllowSpecialJV { get; set; }

        [DataMember]
        public string CAsianCurSegmentAccount { get; set; }

        [DataMember]
        public string CAsianFOSegmentAccount { get; set; }

        [DataMember]
        public string CAsianSegmentAccount { get; set; }

        [DataMember]
        public string CBillAbove10000 { get; set; }

        [DataMember]
        public string CChangeMasterAcctPosting { get; set; }

        [DataMember]
        public string CChequePath { get; set; }

        [DataMember]
        public string CCity { get; set; }

        [DataMember]
        public string CContractBillHeader { get; set; }

        [DataMember]
        public string CContractGenerationAttend { get; set; }

        [DataMember]
        public string CCountryNname { get; set; }

        [DataMember]
        public string CDMarkSame { get; set; }

        /// <summary>
        /// The numbered members are independent of one another: CDemStatement runs from 1 to 4,
        /// CFinStatement from 1 to 8 and CMarStatement from 1 to 5. Another number needs a new
        /// member.
        /// </summary>
        [DataMember]
        public string CDemStatement1 { get; set; }

        [DataMember]
        public string CDemStatement2 { get; set; }

        [DataMember]
        public string CDemStatement3 { get; set; }

        [DataMember]
        public string CDemStatement4 { get; set; }

        [DataMember]
        public string CDosPrintout { get; set; }

        [DataMember]
        public string CDotExKRACompanyCode { get; set; }

        [DataMember]
        public string CEmailId { get; set; }

        [DataMember]
        public string CExcludeAuction { get; set; }

        [DataMember]
        public string CFinStatement1 { get; set; }

        [DataMember]
        public string CFinStatement2 { get; set; }

        [DataMember]
        public string CFinStatement3 { get; set; }

        [DataMember]
        public string CFinStatement4 { get; set; }

        [DataMember]
        public string CFinStatement5 { get; set; }

        [DataMember]
        public string CFinStatement6 { get; set; }

        [DataMember]
        public string CFinStatement7 { get; set; }

        [DataMember]
        public string CFinStatement8 { get; set; }

        [DataMember]
        public string CHDFCepay { get; set; }

        [DataMember]
        public string CHelpOn { get; set; }

        [DataMember]
        public string CHyperThreadedMode { get; set; }

        [DataMember]
        public string CIgnoreProDR { get; set; }

        [DataMember]
        public string CInstitutionBrokerCode { get; set; }

        [DataMember]
        public string CJurisdiction { get; set; }

        [DataMember]
        public string CKraCompanyCode { get; set; }

        [DataMember]
        public string CLDCCMBACKOFFICE { get; set; }

        [DataMember]
        public string CLDCdslBackOffice { get; set; }

        [DataMember]
        public string CLDNsdlBackOffice { get; set; }

        [DataMember]
        public string CLastPage { get; set; }

        [DataMember]
        public string CMaintainScripwiseCharges { get; set; }

        [DataMember]
        public string CMarStatement1 { get; set; }

        [DataMember]
        public string CMarStatement2 { get; set; }

        [DataMember]
        public string CMarStatement3 { get; set; }

        [DataMember]
        public string CMarStatement4 { get; set; }

        [DataMember]
        public string CMarStatement5 { get; set; }

        [DataMember]
        public string CMarginAcrossCompanies { get; set; }

        [DataMember]
        public string CNeftPath { get; set; }

        [DataMember]
        public string CNsdlKRACompanyCode { get; set; }

        [DataMember]
        public string COmgeoBrokerAcronym { get; set; }

        [DataMember]
        public string COmgeoMachineID { get; set; }

        [DataMember]
        public string CPangir { get; set; }

        [DataMember]
        public string CPartnerShipFirm { get; set; }

        [DataMember]
        public string CPathForCams { get; set; }

        [DataMember]
        public string CPoaStockAcrossCompanies { get; set; }

        [DataMember]
        public string CProductSeperateBrokerage { get; set; }

        [DataMember]
        public string CPrt80132 { get; set; }

        [DataMember]
        public string CRoundOffNetAmount { get; set; }

        [DataMember]
        public string CRunDate { get; set; }

        [DataMember]
        public string CRunTime { get; set; }

        [DataMember]
        public string CSTPPathForDerFT { get; set; }

        [DataMember]
        public string CSTPPathForDerNsdl { get; set; }

        [DataMember]
        public string CSTPPathForDerNseIT { get; set; }

        [DataMember]
        public string CSTPPathForFT { get; set; }

        [DataMember]
        public string CSTPPathForNsdl { get; set; }

        [DataMember]
        public string CSTPPathForOmgeoCash { get; set; }

        [DataMember]
        public string CSTPPathForOmgeoDer { get; set; }

        [DataMember]
        public string CSpecial { get; set; }

        [DataMember]
        public string CStpPathForNseIT { get; set; }

        [DataMember]
        public string CTradeTimePrint { get; set; }

        [DataMember]
        public string CTransferPath { get; set; }

        [DataMember]
        public string CTurnOverBrokJV { get; set; }

        [DataMember]
        public string CWebsite { get; set; }

        [DataMember]
        public string Ccinnumber { get; set; }

        /// <summary>
        /// The DITR dates are non-nullable like the other DateTime members, so they default to
        /// DateTime.MinValue when absent. No start and end pair is checked here.
        /// </summary>
        [DataMember]
        public DateTime DITRCASHMARKETDATE { get; set; }

        [DataMember]
        public DateTime DITRENDCASHDATE { get; set; }

        [DataMember]
        public DateTime DITRENDFODATE { get; set; }

        [DataMember]
        public DateTime DITRFOMARKETDATE { get; set; }

        [DataMember]
        public DateTime DITRSTARTCASHDATE { get; set; }

        [DataMember]
        public DateTime DITRSTARTFODATE { get; set; }

        [DataMember]
        public DateTime DLDEndDate { get; set; }

        [DataMember]
        public DateTime DLDStartDate { get; set; }

        /// <summary>
        /// These int members read as 0 when absent, and this type does not limit them to any set of
        /// values.
        /// </summary>
        [DataMember]
        public int NALTERNETSMSPROVIDER { get; set; }

        [DataMember]
        public int NAllowMultiLogin { get; set; }

        [DataMember]
        public int NAllowSingleSession { get; set; }

        [DataMember]
        public int NAllowSingleSignOn { get; set; }

        /// <summary>
        /// NNbfcClientLimit is an int, while _NNbfcClientLimit below is a string. Likewise,
        /// NNbfcNetWorth is a long and _NNbfcNetWorth is a string. Each pair holds its values
        /// independently, and nothing converts between the two forms.
        /// </summary>
        [DataMember]
        public int NNbfcClientLimit { get; set; }

        [DataMember]
        public long NNbfcNetWorth { get; set; }

        [DataMember]
        public int NSMSProvider { get; set; }

        /// <summary>
        /// The underscore-prefixed members pair with same-named members elsewhere in the class
        /// (_CHDFCepay with CHDFCepay, _CLDCdslBackOffice, _CLDNsdlBackOffice and _DLDEndDate).
        /// Each pair is serialized as two distinct elements, and no code here copies one into the
        /// other.
        /// </summary>
        [DataMember]
        public string _CHDFCepay { get; set; }

        [DataMember]
        public string _CLDCdslBackOffice { get; set; }

        [DataMember]
        public string _CLDNsdlBackOffice { get; set; }

        [DataMember]
        public DateTime _DLDEndDate { get; set; }

        [DataMember]
        public string _NNbfcClientLimit { get; set; }

        [DataMember]
        public string _NNbfcNetWorth { get; set; }

        /// <summary>
        /// Names such as cBranchcode and cEmpCode keep their exact casing when serialized. Names
        /// are matched case-sensitively, so an element named CBRANCHCODE would leave cBranchcode
        /// null.
        /// </summary>
        [DataMember]
        public string cBranchcode { get; set; }

        [DataMember]
        public string cEmpCode { get; set; }

        [DataMember]
        public string cFicode { get; set; }

        [DataMember]
        public string cIpvorgcode { get; set; }

        [DataMember]
        public string cRegioncode { get; set; }

        [DataMember]
        public string CChargeCode { get; set; }

        /// <summary>
        /// As with every string member here, an absent element leaves this member null rather than
        /// empty.
        /// </summary>
        [DataMember]
        public string CExtracChgDescription { get; set; }
    }
}

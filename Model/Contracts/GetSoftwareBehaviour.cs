/*
 * Carries a flat set of settings as a data contract. Every property is a [DataMember], so
 * DataContractSerializer reads and writes each one under its exact property name, sorted by name
 * rather than in declaration order, because no Order is given. Nearly all values are int flags or
 * counts. A few are strings and one is a DateTime. The class has no logic, defaults or validation,
 * so whatever the sender supplies arrives unchanged. Members missing from an incoming message keep
 * their type defaults: 0 for int, null for string, DateTime.MinValue for the date.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetSoftwareBehaviour
    {
        /// <summary>
        /// No DataMember Name is set, so renaming any property here changes its element name on the
        /// wire, and both ends must change together.
        /// </summary>
        [DataMember]
        public int BseAutoCustodian { get; set; }

        [DataMember]
        public int CCMCheckerMaker { get; set; }

        [DataMember]
        public int CheckDuplicateReceiptCheque { get; set; }

        [DataMember]
        public int CheckerAllowDelete { get; set; }

        [DataMember]
        public int ChkMakerJournalAtho { get; set; }

        [DataMember]
        public int ChkMakerPaymentAtho { get; set; }

        [DataMember]
        public int ChkMakerReceiptAtho { get; set; }

        [DataMember]
        public int ClientExternalInterface { get; set; }

        [DataMember]
        public int ContractAutoSequenceNumber { get; set; }

        [DataMember]
        public int CurrencyMinimum { get; set; }

        [DataMember]
        public int DaysBeforeValidity { get; set; }

        [DataMember]
        public int DerivativesMinimum { get; set; }

        [DataMember]
        public int DisAllowCashInstrate { get; set; }

        [DataMember]
        public int DisAllowFoInstrate { get; set; }

        [DataMember]
        public int DratLeastAvg { get; set; }

        [DataMember]
        public int ExchangeLogoOptional { get; set; }

        /// <summary>
        /// FinanceCrColorIndicator and FinanceDrColorIndicator are free text; nothing here checks
        /// their format.
        /// </summary>
        [DataMember]
        public string FinanceCrColorIndicator { get; set; }

        [DataMember]
        public string FinanceDrColorIndicator { get; set; }

        [DataMember]
        public int FlashZeroBrokerage { get; set; }

        [DataMember]
        public int FoAllowNegative { get; set; }

        [DataMember]
        public int GenerateClientCode { get; set; }

        [DataMember]
        public int GenerateFamilyCode { get; set; }

        [DataMember]
        public int GlobalBenToPoolChg { get; set; }

        [DataMember]
        public int GlobalProductCharge { get; set; }

        [DataMember]
        public int GraceOnRunning { get; set; }

        /// <summary>
        /// HostName, PortNumber, LoginUser and LoginPassword have counterparts suffixed 1 near the
        /// end of the class; the two sets are independent properties, and setting one copies
        /// nothing to the other.
        /// </summary>
        [DataMember]
        public string HostName { get; set; }

        [DataMember]
        public int HtmlPassword { get; set; }

        [DataMember]
        public int IgnoreFirmName { get; set; }

        [DataMember]
        public int IgnorePostingOfCharges { get; set; }

        [DataMember]
        public int IncDecBrokerage { get; set; }

        [DataMember]
        public int IncDecMarketRate { get; set; }

        [DataMember]
        public int IncDecNetrate { get; set; }

        [DataMember]
        public int InclGlobBrok { get; set; }

        [DataMember]
        public int IncludeBF { get; set; }

        [DataMember]
        public int InstitutionRateUpdate { get; set; }

        [DataMember]
        public int IntSettleChg { get; set; }

        [DataMember]
        public int KycNumberOfDays { get; set; }

        [DataMember]
        public string LoginPassword { get; set; }

        [DataMember]
        public string LoginUser { get; set; }

        [DataMember]
        public int MaxBrokAllowed { get; set; }

        /// <summary>
        /// The all-capital and lower-case-prefixed names serialize exactly as written, so their
        /// casing is part of the contract.
        /// </summary>
        [DataMember]
        public int NGLOBALSUBPOSTING { get; set; }

        [DataMember]
        public int NMFSTTDISPLAY { get; set; }

        [DataMember]
        public int NRUNLOTFORINSTITUTION { get; set; }

        [DataMember]
        public int OFFMarketChg { get; set; }

        [DataMember]
        public string PANVerifAddr { get; set; }

        [DataMember]
        public int PanCategoryWise { get; set; }

        [DataMember]
        public int PanCompulsory { get; set; }

        [DataMember]
        public int PanConfirmation { get; set; }

        /// <summary>
        /// Ports are plain int with no range check, so an omitted port arrives as 0.
        /// </summary>
        [DataMember]
        public int PortNumber { get; set; }

        [DataMember]
        public int PrintJournalVoucher { get; set; }

        [DataMember]
        public int PrintPaymentVoucher { get; set; }

        [DataMember]
        public int PrintReceiptVoucher { get; set; }

        [DataMember]
        public int ProMarkUp { get; set; }

        [DataMember]
        public int RestrictAcctAccess { get; set; }

        [DataMember]
        public int RunSepForMut { get; set; }

        [DataMember]
        public int RunTurnForInstitution { get; set; }

        /// <summary>
        /// SMTPServer, SMTPPortNumber, SMTPLoginName and SMTPLoginPassword form a third separate
        /// group, unrelated to either host group.
        /// </summary>
        [DataMember]
        public string SMTPLoginName { get; set; }

        [DataMember]
        public string SMTPLoginPassword { get; set; }

        [DataMember]
        public int SMTPPortNumber { get; set; }

        [DataMember]
        public string SMTPServer { get; set; }

        [DataMember]
        public int SplitSpanMVM { get; set; }

        [DataMember]
        public int StateStampCharges { get; set; }

        [DataMember]
        public int ThirdPartyCheque { get; set; }

        [DataMember]
        public int TurnBrokMinimum { get; set; }

        [DataMember]
        public int UnrealizedCredit { get; set; }

        [DataMember]
        public int UseInLDFTPTransfer { get; set; }

        [DataMember]
        public int UsePanAsPassword { get; set; }

        /// <summary>
        /// Non-nullable, so a missing value reads as DateTime.MinValue rather than null, and
        /// callers cannot tell "not set" apart from that date.
        /// </summary>
        [DataMember]
        public DateTime dClientValidCutoffdate { get; set; }

        [DataMember]
        public int nAllowOtherIncomeinmis { get; set; }

        [DataMember]
        public int nCclposting { get; set; }

        [DataMember]
        public int nJvsegment { get; set; }

        [DataMember]
        public int nMultiDPOTP { get; set; }

        /// <summary>
        /// Held as int, so only whole-number percentages can be carried.
        /// </summary>
        [DataMember]
        public int nTdspercentage { get; set; }

        [DataMember]
        public int nTplus2ageing { get; set; }

        [DataMember]
        public string Cqrcodeprovider { get; set; }

        [DataMember]
        public string HostName1 { get; set; }

        [DataMember]
        public string LoginPassword1 { get; set; }

        [DataMember]
        public string LoginUser1 { get; set; }

        [DataMember]
        public int PortNumber1 { get; set; }

        [DataMember]
        public int nSPLCLICustodian { get; set; }
    }
}

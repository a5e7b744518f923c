using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetSoftwareBehaviour
    {
        [DataMember]
        public string BseAutoCustodian { get; set; }

        [DataMember]
        public string CCMCheckerMaker { get; set; }

        [DataMember]
        public string CheckDuplicateReceiptCheque { get; set; }

        [DataMember]
        public string CheckerAllowDelete { get; set; }

        [DataMember]
        public string ChkMakerJournalAtho { get; set; }

        [DataMember]
        public string ChkMakerPaymentAtho { get; set; }

        [DataMember]
        public string ChkMakerReceiptAtho { get; set; }

        [DataMember]
        public string ClientExternalInterface { get; set; }

        [DataMember]
        public string ContractAutoSequenceNumber { get; set; }

        [DataMember]
        public string CurrencyMinimum { get; set; }

        [DataMember]
        public string DaysBeforeValidity { get; set; }

        [DataMember]
        public string DerivativesMinimum { get; set; }

        [DataMember]
        public string DisAllowCashInstrate { get; set; }

        [DataMember]
        public string DisAllowFoInstrate { get; set; }

        [DataMember]
        public string DratLeastAvg { get; set; }

        [DataMember]
        public string ExchangeLogoOptional { get; set; }

        [DataMember]
        public string FinanceCrColorIndicator { get; set; }

        [DataMember]
        public string FinanceDrColorIndicator { get; set; }

        [DataMember]
        public string FlashZeroBrokerage { get; set; }

        [DataMember]
        public string FoAllowNegative { get; set; }

        [DataMember]
        public string GenerateClientCode { get; set; }

        [DataMember]
        public string GenerateFamilyCode { get; set; }

        [DataMember]
        public string GlobalBenToPoolChg { get; set; }

        [DataMember]
        public string GlobalProductCharge { get; set; }

        [DataMember]
        public string GraceOnRunning { get; set; }

        [DataMember]
        public string HostName { get; set; }

        [DataMember]
        public string HtmlPassword { get; set; }

        [DataMember]
        public string IgnoreFirmName { get; set; }

        [DataMember]
        public string IgnorePostingOfCharges { get; set; }

        [DataMember]
        public string IncDecBrokerage { get; set; }

        [DataMember]
        public string IncDecMarketRate { get; set; }

        [DataMember]
        public string IncDecNetrate { get; set; }

        [DataMember]
        public string InclGlobBrok { get; set; }

        [DataMember]
        public string IncludeBF { get; set; }

        [DataMember]
        public string InstitutionRateUpdate { get; set; }

        [DataMember]
        public string IntSettleChg { get; set; }

        [DataMember]
        public string KycNumberOfDays { get; set; }

        [DataMember]
        public string LoginPassword { get; set; }

        [DataMember]
        public string LoginUser { get; set; }

        [DataMember]
        public string MaxBrokAllowed { get; set; }

        [DataMember]
        public string NGLOBALSUBPOSTING { get; set; }

        [DataMember]
        public string NMFSTTDISPLAY { get; set; }

        [DataMember]
        public string NRUNLOTFORINSTITUTION { get; set; }

        [DataMember]
        public string OFFMarketChg { get; set; }

        [DataMember]
        public string PANVerifAddr { get; set; }

        [DataMember]
        public string PanCategoryWise { get; set; }

        [DataMember]
        public string PanCompulsory { get; set; }

        [DataMember]
        public string PanConfirmation { get; set; }

        [DataMember]
        public string PortNumber { get; set; }

        [DataMember]
        public string PrintJournalVoucher { get; set; }

        [DataMember]
        public string PrintPaymentVoucher { get; set; }

        [DataMember]
        public string PrintReceiptVoucher { get; set; }

        [DataMember]
        public string ProMarkUp { get; set; }

        [DataMember]
        public string RestrictAcctAccess { get; set; }

        [DataMember]
        public string RunSepForMut { get; set; }

        [DataMember]
        public string RunTurnForInstitution { get; set; }

        [DataMember]
        public string SMTPLoginName { get; set; }

        [DataMember]
        public string SMTPLoginPassword { get; set; }

        [DataMember]
        public string SMTPPortNumber { get; set; }

        [DataMember]
        public string SMTPServer { get; set; }

        [DataMember]
        public string SplitSpanMVM { get; set; }

        [DataMember]
        public string StateStampCharges { get; set; }

        [DataMember]
        public string ThirdPartyCheque { get; set; }

        [DataMember]
        public string TurnBrokMinimum { get; set; }

        [DataMember]
        public string UnrealizedCredit { get; set; }

        [DataMember]
        public string UseInLDFTPTransfer { get; set; }

        [DataMember]
        public string UsePanAsPassword { get; set; }

        [DataMember]
        public string dClientValidCutoffdate { get; set; }

        [DataMember]
        public string nAllowOtherIncomeinmis { get; set; }

        [DataMember]
        public string nCclposting { get; set; }

        [DataMember]
        public string nJvsegment { get; set; }

        [DataMember]
        public string nMultiDPOTP { get; set; }

        [DataMember]
        public string nTdspercentage { get; set; }

        [DataMember]
        public string nTplus2ageing { get; set; }

        [DataMember]
        public string Cqrcodeprovider { get; set; }

        [DataMember]
        public string HostName1 { get; set; }

        [DataMember]
        public string LoginPassword1 { get; set; }

        [DataMember]
        public string LoginUser1 { get; set; }

        [DataMember]
        public string PortNumber1 { get; set; }

        [DataMember]
        public string nSPLCLICustodian { get; set; }
    }
}

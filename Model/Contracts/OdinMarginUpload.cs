using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class OdinMarginUpload
    {
        [DataMember]
        public string ignoreMaxFlag { get; set; }

        [DataMember]
        public string isDataShowInGrid { get; set; }

        [DataMember]
        public string toPeriodicity { get; set; }

        [DataMember]
        public string CreditInterest { get; set; }

        [DataMember]
        public string Delaypaycharges { get; set; }

        [DataMember]
        public string ExcludefO { get; set; }

        [DataMember]
        public string IncludeMargin { get; set; }

        [DataMember]
        public string SetOffBalance { get; set; }

        [DataMember]
        public string entireFirm { get; set; }

        [DataMember]
        public string exchangeFilter { get; set; }

        [DataMember]
        public string firmFilter { get; set; }

        [DataMember]
        public string onlyFinanceFlag { get; set; }

        [DataMember]
        public string restrictNegativeMarginFlag { get; set; }

        [DataMember]
        public string tnAgeingPerLed { get; set; }

        [DataMember]
        public string tnAgeingbuyblock { get; set; }

        [DataMember]
        public string tnIgnorebounced { get; set; }

        [DataMember]
        public string BalancemarginFlag { get; set; }

        [DataMember]
        public string ClicategorizedFlag { get; set; }

        [DataMember]
        public string DpchargesFlag { get; set; }

        [DataMember]
        public string ProductgroupFlag { get; set; }

        [DataMember]
        public string clearFinBalanceFlag { get; set; }

        [DataMember]
        public string clearStocksFlag { get; set; }

        [DataMember]
        public string clientSegmentActivateFlag { get; set; }

        [DataMember]
        public string combineLimitFlag { get; set; }

        [DataMember]
        public string dailyLimitFlag { get; set; }

        [DataMember]
        public string dealerFrontEndcodeFlag { get; set; }

        [DataMember]
        public string directDepositFlag { get; set; }

        [DataMember]
        public string entireExchange { get; set; }

        [DataMember]
        public string excludePOA { get; set; }

        [DataMember]
        public string financeBGFlag { get; set; }

        [DataMember]
        public string financeCollatFlag { get; set; }

        [DataMember]
        public string ignoreHairCut { get; set; }

        [DataMember]
        public string ignoreInactiveClientFlag { get; set; }

        [DataMember]
        public string ignoreInstitutionFlag { get; set; }

        [DataMember]
        public string ignoreMasterSettingsFlag { get; set; }

        [DataMember]
        public string ignoreSpanFlag { get; set; }

        [DataMember]
        public string incrementalFileFlag { get; set; }

        [DataMember]
        public string ipAddressFileFlag { get; set; }

        [DataMember]
        public string lasClientFlag { get; set; }

        [DataMember]
        public string loginfirmsetting { get; set; }

        [DataMember]
        public string regionWiseFileCreationFlag { get; set; }

        [DataMember]
        public string restrictNegativeExposerFlag { get; set; }

        [DataMember]
        public string restrictpanExporsureFlag { get; set; }

        [DataMember]
        public string seperateInternetFileFlag { get; set; }

        [DataMember]
        public string stock2timeLedgerFlag { get; set; }

        [DataMember]
        public string tcComFirmnumber { get; set; }

        [DataMember]
        public string tcDematfilter { get; set; }

        [DataMember]
        public string tcExchangecode { get; set; }

        [DataMember]
        public string tdDpenddate { get; set; }

        [DataMember]
        public string tdDpstartdate { get; set; }

        [DataMember]
        public string tdMarketdate { get; set; }

        [DataMember]
        public string tnAddcusastockstodepositaspervar { get; set; }

        [DataMember]
        public string tnAdhocdepositfile { get; set; }

        [DataMember]
        public string tnAgeingRunningbalance { get; set; }

        [DataMember]
        public string tnBentopoolcharge { get; set; }

        [DataMember]
        public string tnBothside { get; set; }

        [DataMember]
        public string tnBranchsegregation { get; set; }

        [DataMember]
        public string tnDeducttodayqty { get; set; }

        [DataMember]
        public string tnDepositaspervar { get; set; }

        [DataMember]
        public string tnExcludeBranchlimitmaster { get; set; }

        [DataMember]
        public string tnExcludeSuspendedscrip { get; set; }

        [DataMember]
        public string tnExcludepledgefromvar { get; set; }

        [DataMember]
        public string tnFuturereceipt { get; set; }

        [DataMember]
        public string tnIgnoreFundedstocks { get; set; }

        [DataMember]
        public string tnIgnorePOAValuation { get; set; }

        [DataMember]
        public string tnIgnorePoabenefitflag { get; set; }

        [DataMember]
        public string tnIgnorecusaaccount { get; set; }

        [DataMember]
        public string tnIgnoreprovider { get; set; }

        [DataMember]
        public string tnIncludepoainbranch { get; set; }

        [DataMember]
        public string tnInpercentage { get; set; }

        [DataMember]
        public string tnIntercharge { get; set; }

        [DataMember]
        public string tnLimitsegregate { get; set; }

        [DataMember]
        public string tnMultiperiodicitydiffmargin { get; set; }

        [DataMember]
        public string tnOffmarket { get; set; }

        [DataMember]
        public string tnPerscriponlyonce { get; set; }

        [DataMember]
        public string tnSpanchargecode { get; set; }

        [DataMember]
        public string tnTransfermodeclearance { get; set; }

        [DataMember]
        public string tnUsetemplate { get; set; }

        [DataMember]
        public string versionControl { get; set; }

        [DataMember]
        public string cashPayinDate { get; set; }

        [DataMember]
        public string financialDate { get; set; }

        [DataMember]
        public string grossCheck { get; set; }

        [DataMember]
        public string grossExposerMultiplier { get; set; }

        [DataMember]
        public string ignoreMaxFlag1 { get; set; }

        [DataMember]
        public string intEndDate { get; set; }

        [DataMember]
        public string intStartDate { get; set; }

        [DataMember]
        public string tcFilepath { get; set; }

        [DataMember]
        public string tdCommoditydate { get; set; }

        [DataMember]
        public string tdPoadate { get; set; }

        [DataMember]
        public string tdSpandate { get; set; }

        [DataMember]
        public string tnAboveage { get; set; }

        [DataMember]
        public string transactionDate { get; set; }
    }
}

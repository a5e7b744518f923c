/*
 * Bundles the many switches, dates, filters and charge values for one run into a single
 * serializable object. Most switches are ints and a few are bools. Charges and the multiplier are
 * doubles, and every date is a non-nullable DateTime. As a result, unset members hold value-type
 * defaults (0, false, DateTime.MinValue), except the strings and the toPeriodicity list, which
 * start as null. Besides a parameterless constructor, a copy constructor builds a new instance
 * from an existing one by handing both to ListHelper.copyObject.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class OdinMarginUpload
    {
        /// <summary>
        /// ignoreMaxFlag is an int and ignoreMaxFlag1 further down is a bool. They are separate
        /// serialized members, and setting one does not change the other.
        /// </summary>
        [DataMember]
        public int ignoreMaxFlag { get; set; }

        [DataMember]
        public bool isDataShowInGrid { get; set; }

        /// <summary>
        /// The parameterless constructor does not create this list. After new OdinMarginUpload() it
        /// is null until it is assigned or deserialized.
        /// </summary>
        [DataMember]
        public List<MarginParameterLimits> toPeriodicity { get; set; }

        /// <summary>
        /// This and most later switches are ints, not bools. Any integer is carried, and nothing
        /// here limits them to 0 or 1.
        /// </summary>
        [DataMember]
        public int CreditInterest { get; set; }

        [DataMember]
        public int Delaypaycharges { get; set; }

        [DataMember]
        public int ExcludefO { get; set; }

        [DataMember]
        public int IncludeMargin { get; set; }

        [DataMember]
        public int SetOffBalance { get; set; }

        [DataMember]
        public int entireFirm { get; set; }

        /// <summary>
        /// exchangeFilter, firmFilter, tcDematfilter and tcExchangecode are free-form strings. This
        /// class neither parses nor validates them.
        /// </summary>
        [DataMember]
        public string exchangeFilter { get; set; }

        [DataMember]
        public string firmFilter { get; set; }

        [DataMember]
        public int onlyFinanceFlag { get; set; }

        [DataMember]
        public int restrictNegativeMarginFlag { get; set; }

        [DataMember]
        public int tnAgeingPerLed { get; set; }

        [DataMember]
        public int tnAgeingbuyblock { get; set; }

        [DataMember]
        public int tnIgnorebounced { get; set; }

        [DataMember]
        public int BalancemarginFlag { get; set; }

        [DataMember]
        public int ClicategorizedFlag { get; set; }

        [DataMember]
        public int DpchargesFlag { get; set; }

        [DataMember]
        public int ProductgroupFlag { get; set; }

        [DataMember]
        public int clearFinBalanceFlag { get; set; }

        [DataMember]
        public int clearStocksFlag { get; set; }

        [DataMember]
        public int clientSegmentActivateFlag { get; set; }

        [DataMember]
        public int combineLimitFlag { get; set; }

        [DataMember]
        public int dailyLimitFlag { get; set; }

        [DataMember]
        public int dealerFrontEndcodeFlag { get; set; }

        [DataMember]
        public int directDepositFlag { get; set; }

        [DataMember]
        public int entireExchange { get; set; }

        [DataMember]
        public int excludePOA { get; set; }

        [DataMember]
        public int financeBGFlag { get; set; }

        [DataMember]
        public int financeCollatFlag { get; set; }

        [DataMember]
        public int ignoreHairCut { get; set; }

        [DataMember]
        public int ignoreInactiveClientFlag { get; set; }

        [DataMember]
        public int ignoreInstitutionFlag { get; set; }

        [DataMember]
        public int ignoreMasterSettingsFlag { get; set; }

        [DataMember]
        public int ignoreSpanFlag { get; set; }

        [DataMember]
        public int incrementalFileFlag { get; set; }

        [DataMember]
        public int ipAddressFileFlag { get; set; }

        [DataMember]
        public int lasClientFlag { get; set; }

        [DataMember]
        public int loginfirmsetting { get; set; }

        [DataMember]
        public int regionWiseFileCreationFlag { get; set; }

        [DataMember]
        public int restrictNegativeExposerFlag { get; set; }

        [DataMember]
        public int restrictpanExporsureFlag { get; set; }

        [DataMember]
        public int seperateInternetFileFlag { get; set; }

        [DataMember]
        public int stock2timeLedgerFlag { get; set; }

        [DataMember]
        public string tcComFirmnumber { get; set; }

        [DataMember]
        public string tcDematfilter { get; set; }

        [DataMember]
        public string tcExchangecode { get; set; }

        /// <summary>
        /// tdDpenddate and tdDpstartdate are independent values that both equal DateTime.MinValue
        /// until set. No check keeps the start before the end.
        /// </summary>
        [DataMember]
        public DateTime tdDpenddate { get; set; }

        [DataMember]
        public DateTime tdDpstartdate { get; set; }

        [DataMember]
        public DateTime tdMarketdate { get; set; }

        [DataMember]
        public int tnAddcusastockstodepositaspervar { get; set; }

        [DataMember]
        public int tnAdhocdepositfile { get; set; }

        [DataMember]
        public int tnAgeingRunningbalance { get; set; }

        /// <summary>
        /// Although it shares the tn prefix with the int members, this value is a double, as are
        /// tnIntercharge and tnOffmarket. Fractional amounts therefore survive serialization.
        /// </summary>
        [DataMember]
        public double tnBentopoolcharge { get; set; }

        [DataMember]
        public int tnBothside { get; set; }

        [DataMember]
        public int tnBranchsegregation { get; set; }

        [DataMember]
        public int tnDeducttodayqty { get; set; }

        [DataMember]
        public int tnDepositaspervar { get; set; }

        [DataMember]
        public int tnExcludeBranchlimitmaster { get; set; }

        [DataMember]
        public int tnExcludeSuspendedscrip { get; set; }

        [DataMember]
        public int tnExcludepledgefromvar { get; set; }

        [DataMember]
        public int tnFuturereceipt { get; set; }

        [DataMember]
        public int tnIgnoreFundedstocks { get; set; }

        [DataMember]
        public int tnIgnorePOAValuation { get; set; }

        [DataMember]
        public int tnIgnorePoabenefitflag { get; set; }

        [DataMember]
        public int tnIgnorecusaaccount { get; set; }

        [DataMember]
        public int tnIgnoreprovider { get; set; }

        [DataMember]
        public int tnIncludepoainbranch { get; set; }

        [DataMember]
        public int tnInpercentage { get; set; }

        [DataMember]
        public double tnIntercharge { get; set; }

        [DataMember]
        public int tnLimitsegregate { get; set; }

        [DataMember]
        public int tnMultiperiodicitydiffmargin { get; set; }

        [DataMember]
        public double tnOffmarket { get; set; }

        [DataMember]
        public int tnPerscriponlyonce { get; set; }

        [DataMember]
        public int tnSpanchargecode { get; set; }

        [DataMember]
        public int tnTransfermodeclearance { get; set; }

        [DataMember]
        public int tnUsetemplate { get; set; }

        [DataMember]
        public string versionControl { get; set; }

        [DataMember]
        public DateTime cashPayinDate { get; set; }

        [DataMember]
        public DateTime financialDate { get; set; }

        [DataMember]
        public int grossCheck { get; set; }

        /// <summary>
        /// Defaults to 0.0 when unset, so any product with an unset multiplier comes out as 0.
        /// </summary>
        [DataMember]
        public double grossExposerMultiplier { get; set; }

        [DataMember]
        public bool ignoreMaxFlag1 { get; set; }

        /// <summary>
        /// Like the Dp dates, intEndDate and intStartDate are not checked against each other.
        /// </summary>
        [DataMember]
        public DateTime intEndDate { get; set; }

        [DataMember]
        public DateTime intStartDate { get; set; }

        /// <summary>
        /// Stored exactly as given. No path check or normalization happens here.
        /// </summary>
        [DataMember]
        public string tcFilepath { get; set; }

        [DataMember]
        public DateTime tdCommoditydate { get; set; }

        [DataMember]
        public DateTime tdPoadate { get; set; }

        [DataMember]
        public DateTime tdSpandate { get; set; }

        [DataMember]
        public int tnAboveage { get; set; }

        [DataMember]
        public DateTime transactionDate { get; set; }

        /// <summary>
        /// This constructor has to be written out because declaring the copy constructor removes
        /// the compiler's implicit parameterless one. DataContractSerializer does not call it when
        /// deserializing.
        /// </summary>
        public OdinMarginUpload()
        {
        }

        /// <summary>A copy of the given criteria (an empty one when null).</summary>
        public OdinMarginUpload(OdinMarginUpload source)
        {
            // The new instance is passed first and source second. Nothing else is set here, so
            // which members are carried over is decided entirely by copyObject.
            ListHelper.copyObject(this, source);
        }
    }
}

/*
 * Carries a large, flat bag of option values as auto-properties with no logic: strings, bools,
 * ints, longs, doubles and lists of other contract types. Many members hold numbers as text, such
 * as tcTurnOver and tcSingleQty, so those are neither parsed nor range-checked on deserialization,
 * while others such as ntxtIntAbove and tntxtFinPer are numeric. Each list is null until assigned,
 * not empty, so code that iterates one must handle null. Several names differ only by case or
 * prefix, yet each is a separate member with its own wire name.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// No Order is set, so members serialize in ordinal name order. Every name starting with an
    /// upper-case letter, such as AUTOHOLDSHAREINBEN, CreditInterest and TCCLBAL, is written before
    /// every lower-case one, such as chkEntireBank, regardless of position in this class.
    /// </summary>
    [DataContract]
    public class benoperation
    {
        /// <summary>
        /// tcselection, listselection and tcCriteria are free text; nothing here limits them to a
        /// set of values.
        /// </summary>
        [DataMember]
        public string tcselection { get; set; }

        [DataMember]
        public bool DisableCtrl { get; set; }

        [DataMember]
        public string DateSetting { get; set; }

        [DataMember]
        public string listselection { get; set; }

        [DataMember]
        public string tcCriteria { get; set; }

        [DataMember]
        public string tcexchange { get; set; }

        /// <summary>
        /// These two bools are separate from the int members CreditInterest and SetOffBalance
        /// further down, and no member here is derived from another.
        /// </summary>
        [DataMember]
        public bool tcchkCrBalInt { get; set; }

        [DataMember]
        public bool tcchkSetoffBal { get; set; }

        /// <summary>
        /// lcBankNEFT and lcBank share the element type DefaultBankDetails but are independent
        /// lists. A null list serializes as a nil element, not an empty one.
        /// </summary>
        [DataMember]
        public List<DefaultBankDetails> lcBankNEFT { get; set; }

        /// <summary>
        /// TCFIRMNO and tcccboFirm are both lists of GetFirmMaster, while tcfirm is a single
        /// string; each is set on its own.
        /// </summary>
        [DataMember]
        public List<GetFirmMaster> TCFIRMNO { get; set; }

        [DataMember]
        public List<DefaultBankDetails> lcBank { get; set; }

        /// <summary>
        /// tcgrdexchange holds MarginParameterLimits entries, a different element type from
        /// tcExchange, which holds getExchangemaster entries.
        /// </summary>
        [DataMember]
        public List<MarginParameterLimits> tcgrdexchange { get; set; }

        [DataMember]
        public string tcseries1 { get; set; }

        /// <summary>
        /// TCCLBAL, TCDISLEDBAL, TCEXCLSPANTIMES and TCHIGHVALFIRST keep their upper-case names on
        /// the wire, and a sender must match that casing exactly.
        /// </summary>
        [DataMember]
        public bool TCCLBAL { get; set; }

        [DataMember]
        public bool TCDISLEDBAL { get; set; }

        [DataMember]
        public bool TCEXCLSPANTIMES { get; set; }

        [DataMember]
        public bool TCHIGHVALFIRST { get; set; }

        /// <summary>
        /// chkEntireBank is a bool and tcchkEntireBank is a List&lt;BankDetails&gt;. The names
        /// differ only by prefix, so a bool value sent under the list's name cannot deserialize.
        /// </summary>
        [DataMember]
        public bool chkEntireBank { get; set; }

        /// <summary>
        /// tcChngIntAbove is a string and ntxtIntAbove a double, and this class never converts one
        /// into the other.
        /// </summary>
        [DataMember]
        public string tcChngIntAbove { get; set; }

        [DataMember]
        public string tcNarration { get; set; }

        [DataMember]
        public List<GetFirmMaster> tcccboFirm { get; set; }

        [DataMember]
        public bool tcchkEntireCompanies { get; set; }

        [DataMember]
        public bool tcchkEntireExchange { get; set; }

        /// <summary>
        /// tcchkExclFO and tnchkExclFO are two separate bools, and ExcludefO is a third member, an
        /// int.
        /// </summary>
        [DataMember]
        public bool tcchkExclFO { get; set; }

        [DataMember]
        public bool tcchkSetOffCash { get; set; }

        [DataMember]
        public string ccboOutputFormat { get; set; }

        /// <summary>
        /// ntxtIntAbove is a double, so a value such as 0.1 is held only approximately.
        /// </summary>
        [DataMember]
        public double ntxtIntAbove { get; set; }

        /// <summary>
        /// tcAgeingLimit and tctAgeingLimit differ by one letter and are separate string members,
        /// each null until set.
        /// </summary>
        [DataMember]
        public string tcAgeingLimit { get; set; }

        [DataMember]
        public string tcChBounceTym { get; set; }

        /// <summary>
        /// Up to tctavailablemargin, these string members carry values, including ones named as
        /// multipliers, quantities and percentages, as text. A value like 10.5 reaches the receiver
        /// unparsed, and nothing here rejects non-numeric input.
        /// </summary>
        [DataMember]
        public string tcGrossCheck1 { get; set; }

        [DataMember]
        public string tcGrossMultiplier { get; set; }

        [DataMember]
        public string tcIncludeExpMargin { get; set; }

        [DataMember]
        public string tcIncludeMTMP { get; set; }

        [DataMember]
        public string tcIncludeNetPremium { get; set; }

        [DataMember]
        public string tcInitialMargin { get; set; }

        [DataMember]
        public string tcLossInc { get; set; }

        [DataMember]
        public string tcMTMOrder { get; set; }

        [DataMember]
        public string tcMinimumOrderQty { get; set; }

        [DataMember]
        public string tcMinimumOrderValue { get; set; }

        [DataMember]
        public string tcNetExposer { get; set; }

        [DataMember]
        public string tcNetPosition { get; set; }

        [DataMember]
        public string tcNetQuantity { get; set; }

        [DataMember]
        public string tcNetSale { get; set; }

        [DataMember]
        public string tcNetWriteMultiplier { get; set; }

        [DataMember]
        public string tcOptLimitIncl { get; set; }

        [DataMember]
        public string tcPLMultiplier { get; set; }

        [DataMember]
        public string tcPOValue { get; set; }

        [DataMember]
        public string tcPendingOrder { get; set; }

        [DataMember]
        public string tcProfitDec { get; set; }

        [DataMember]
        public string tcRestrict { get; set; }

        [DataMember]
        public string tcRetain { get; set; }

        [DataMember]
        public string tcScheme { get; set; }

        [DataMember]
        public string tcSingleLimit { get; set; }

        [DataMember]
        public string tcSingleQty { get; set; }

        [DataMember]
        public string tcTurnOver { get; set; }

        [DataMember]
        public string tcVersionControl { get; set; }

        [DataMember]
        public string tchaircut { get; set; }

        [DataMember]
        public string tcmarginandexp { get; set; }

        [DataMember]
        public string tcmtmlimit { get; set; }

        [DataMember]
        public string tcossale { get; set; }

        [DataMember]
        public string tcspinBDRCode { get; set; }

        [DataMember]
        public string tcspinClientCategory { get; set; }

        [DataMember]
        public string tcspinClientType { get; set; }

        [DataMember]
        public string tcspinProductType { get; set; }

        [DataMember]
        public string tctAgeingAomount { get; set; }

        [DataMember]
        public string tctAgeingLimit { get; set; }

        [DataMember]
        public string tctAgeingRestriction { get; set; }

        [DataMember]
        public string tctNetAvailable { get; set; }

        [DataMember]
        public string tctavailablemargin { get; set; }

        /// <summary>
        /// AUTOHOLDSHAREINBEN and TCADDPURCHASEHAIRCUT are bools; since a bool cannot be null, an
        /// omitted element and an explicit false look the same to the receiver.
        /// </summary>
        [DataMember]
        public bool AUTOHOLDSHAREINBEN { get; set; }

        [DataMember]
        public bool TCADDPURCHASEHAIRCUT { get; set; }

        /// <summary>
        /// TCBENSELECTION and TCBRANCHHOLDSELC are lists of GetBenMaster and GetBranchMaster
        /// entries, null unless assigned.
        /// </summary>
        [DataMember]
        public List<GetBenMaster> TCBENSELECTION { get; set; }

        [DataMember]
        public List<GetBranchMaster> TCBRANCHHOLDSELC { get; set; }

        /// <summary>
        /// The TC-prefixed bools from here to TCTRNMODECLR default to false, so input that omits
        /// one turns that option off rather than leaving it unknown.
        /// </summary>
        [DataMember]
        public bool TCIGMUTUAL { get; set; }

        [DataMember]
        public bool TCIGNSQOFF { get; set; }

        [DataMember]
        public bool TCIGPURSALE { get; set; }

        [DataMember]
        public bool TCIGSTKVALFAC { get; set; }

        [DataMember]
        public bool TCIMPDIRECT { get; set; }

        [DataMember]
        public bool TCINCLCOLL { get; set; }

        [DataMember]
        public bool TCINCLFOBAL { get; set; }

        [DataMember]
        public bool TCINCLMARBAL { get; set; }

        [DataMember]
        public bool TCINSPANMRG { get; set; }

        [DataMember]
        public bool TCISIN { get; set; }

        [DataMember]
        public bool TCPOAEFFBAL { get; set; }

        [DataMember]
        public bool TCPROCREQQTY { get; set; }

        [DataMember]
        public bool TCPRODFORMULA { get; set; }

        [DataMember]
        public bool TCSTKHOLDDRFIN { get; set; }

        [DataMember]
        public bool TCTRNMODECLR { get; set; }

        [DataMember]
        public bool chkAccruedInterest { get; set; }

        [DataMember]
        public string tcDeliveryOrderAllow { get; set; }

        /// <summary>
        /// tcbrdetails is a list of BranchHoldDetails, null until assigned.
        /// </summary>
        [DataMember]
        public List<BranchHoldDetails> tcbrdetails { get; set; }

        [DataMember]
        public string tcfirm { get; set; }

        [DataMember]
        public string tcmarkettype { get; set; }

        [DataMember]
        public string tcproduct { get; set; }

        /// <summary>
        /// tcsettelementex1 and tcsettelementex2 are two lists of the same getSettlementMaster
        /// type, told apart only by member name.
        /// </summary>
        [DataMember]
        public List<getSettlementMaster> tcsettelementex1 { get; set; }

        [DataMember]
        public List<getSettlementMaster> tcsettelementex2 { get; set; }

        /// <summary>
        /// tcstate is a List&lt;StateSC&gt;, which is null rather than empty when not supplied.
        /// </summary>
        [DataMember]
        public List<StateSC> tcstate { get; set; }

        /// <summary>
        /// These tntxt members are doubles, so values such as 0.1 are stored only approximately.
        /// </summary>
        [DataMember]
        public double tntxtFinPer { get; set; }

        /// <summary>
        /// tntxtHairCut here and tntxtHaircut further down differ only in case, and tntxtOSSalePer
        /// and tntxtOssalesper differ in case and one letter. Since names are case-sensitive, these
        /// are four distinct members, each serialized under its own name.
        /// </summary>
        [DataMember]
        public double tntxtHairCut { get; set; }

        [DataMember]
        public double tntxtIgAmt { get; set; }

        [DataMember]
        public double tntxtIgPOAAmt { get; set; }

        [DataMember]
        public double tntxtOSSalePer { get; set; }

        [DataMember]
        public double tntxtSpanPer { get; set; }

        /// <summary>
        /// CreditInterest through SetOffBalance are ints rather than bools, so any whole number
        /// passes through, and 0 is the value when absent.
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
        public string TCREASONFORTRANS { get; set; }

        [DataMember]
        public bool TCZOOMDRFORMULA { get; set; }

        [DataMember]
        public string ccboNamingConvention { get; set; }

        [DataMember]
        public string ctxtBankName { get; set; }

        /// <summary>
        /// ctxtChequeDD is a long, so leading zeros cannot be kept: a value written as 000123 is
        /// held as 123.
        /// </summary>
        [DataMember]
        public long ctxtChequeDD { get; set; }

        [DataMember]
        public bool nPartialsqoff { get; set; }

        [DataMember]
        public int ntxtAddlMargin { get; set; }

        [DataMember]
        public double ntxtMaxRetAmt { get; set; }

        /// <summary>
        /// The spn members are ints, except spnStockTime, which is a double.
        /// </summary>
        [DataMember]
        public int spnBDRCode { get; set; }

        [DataMember]
        public int spnClTypeforComp { get; set; }

        [DataMember]
        public int spnClientCategory { get; set; }

        [DataMember]
        public int spnProdTypeforComp { get; set; }

        [DataMember]
        public double spnStockTime { get; set; }

        [DataMember]
        public int spnTotDays { get; set; }

        [DataMember]
        public string tcBatNo { get; set; }

        [DataMember]
        public string tcCashBank { get; set; }

        /// <summary>
        /// tcCloseout is a double and tcVoucherNo is an int, although most other tc-prefixed
        /// members here are strings.
        /// </summary>
        [DataMember]
        public double tcCloseout { get; set; }

        [DataMember]
        public string tcCrSaleHairCut { get; set; }

        /// <summary>
        /// tcExchange is a List&lt;getExchangemaster&gt;, while tcexchange near the top is a
        /// separate string member with a lower-case name.
        /// </summary>
        [DataMember]
        public List<getExchangemaster> tcExchange { get; set; }

        [DataMember]
        public string tcExportDataFor { get; set; }

        [DataMember]
        public string tcPenPercent1 { get; set; }

        [DataMember]
        public int tcVoucherNo { get; set; }

        /// <summary>
        /// This List&lt;BankDetails&gt; shares its name, apart from the prefix, with the bool
        /// chkEntireBank.
        /// </summary>
        [DataMember]
        public List<BankDetails> tcchkEntireBank { get; set; }

        [DataMember]
        public bool tchkEntireAc { get; set; }

        [DataMember]
        public bool tchkPageSkip { get; set; }

        [DataMember]
        public string tcstatus { get; set; }

        /// <summary>
        /// tnHairCut is an int, while tntxtHairCut and tntxtHaircut are doubles and tchaircut is a
        /// string; nothing here keeps them in step with one another.
        /// </summary>
        [DataMember]
        public int tnHairCut { get; set; }

        [DataMember]
        public bool tnShortAcc { get; set; }

        [DataMember]
        public double tnStkHoldLedDr { get; set; }

        /// <summary>
        /// tnage is a long and tnignoreamt an int, so a fractional value such as 10.5 fails to
        /// deserialize into either.
        /// </summary>
        [DataMember]
        public long tnage { get; set; }

        [DataMember]
        public int tnignoreamt { get; set; }

        [DataMember]
        public double tntCashBankBalance { get; set; }

        [DataMember]
        public double tntxtHaircut { get; set; }

        [DataMember]
        public double tntxtOssalesper { get; set; }

        [DataMember]
        public double tntxtProfitpercentage { get; set; }

        /// <summary>
        /// tntxtSchemePer is an int among mostly double tntxt members, so it holds whole numbers
        /// only.
        /// </summary>
        [DataMember]
        public int tntxtSchemePer { get; set; }

        [DataMember]
        public double tntxtlosspercentage { get; set; }

        [DataMember]
        public string tcDocument { get; set; }

        /// <summary>
        /// tcchkentireclients is all lower case after the prefix, and the wire name must match that
        /// exactly.
        /// </summary>
        [DataMember]
        public bool tcchkentireclients { get; set; }

        [DataMember]
        public string tctxtSpecialMessage { get; set; }

        /// <summary>
        /// tnchkExclFO is separate from tcchkExclFO and from the int ExcludefO.
        /// </summary>
        [DataMember]
        public bool tnchkExclFO { get; set; }

        /// <summary>
        /// tntxtBatchNo is a string, unlike the numeric tntxt members, and tcBatNo is a separate
        /// string member.
        /// </summary>
        [DataMember]
        public string tntxtBatchNo { get; set; }
    }
}

/*
 * Gathers the options for a bill-data run into one serializable object. It holds the exchange,
 * book type and settlement, date ranges and posting dates, four levels of group codes and names,
 * narration texts, and many switches. Switches come in two forms: bools such as EnableRunDelBrok
 * and strings such as RunDelBrok. Setting one form never sets the other. Every member is a
 * [DataMember], and the type contains no logic that validates or links members.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BillDataGenerationEntity
    {
        [DataMember]
        public string ExchangeName { get; set; }

        [DataMember]
        public string RowStatus { get; set; }

        [DataMember]
        public bool SelectExchange { get; set; }

        /// <summary>
        /// DateTime is a value type, so when the sender omits this member it deserializes as
        /// DateTime.MinValue rather than null. The same holds for every DateTime member below.
        /// </summary>
        [DataMember]
        public DateTime SubBrokDate { get; set; }

        [DataMember]
        public string BookType { get; set; }

        /// <summary>
        /// An integer settlement number that is 0 when unset; ToSettleIn further down is a separate
        /// string member.
        /// </summary>
        [DataMember]
        public int Settlement { get; set; }

        [DataMember]
        public string GroupCode { get; set; }

        [DataMember]
        public string LevelCode2 { get; set; }

        [DataMember]
        public string LevelCode3 { get; set; }

        [DataMember]
        public string LevelCode4 { get; set; }

        [DataMember]
        public int Number { get; set; }

        /// <summary>
        /// PostingEnable and PostingEnable1 are independent flags, and nothing here ties one to the
        /// other; SubscriptionEnable and SubscriptionEnable1 likewise.
        /// </summary>
        [DataMember]
        public bool PostingEnable { get; set; }

        [DataMember]
        public bool PostingEnable1 { get; set; }

        [DataMember]
        public bool SubscriptionEnable1 { get; set; }

        [DataMember]
        public bool EnableNewGuideLines { get; set; }

        [DataMember]
        public bool EnableRunCarryForBrok { get; set; }

        [DataMember]
        public bool EnableRunDelBrok { get; set; }

        [DataMember]
        public bool EnableRunMinBrok { get; set; }

        [DataMember]
        public bool EnableRunOneSideBrok { get; set; }

        [DataMember]
        public bool EnableRunOptWriteBrok { get; set; }

        [DataMember]
        public string LevelName1 { get; set; }

        [DataMember]
        public string LevelName2 { get; set; }

        [DataMember]
        public string LevelName3 { get; set; }

        [DataMember]
        public string LevelName4 { get; set; }

        [DataMember]
        public string SeriesCode { get; set; }

        [DataMember]
        public DateTime SubscriptionDate { get; set; }

        [DataMember]
        public bool SubscriptionEnable { get; set; }

        [DataMember]
        public string SubscriptionSeriesCode { get; set; }

        [DataMember]
        public string SubscriptionSeriesName { get; set; }

        [DataMember]
        public bool EnableBillDataOption { get; set; }

        /// <summary>
        /// LevelCode1 is declared apart from LevelCode2 to LevelCode4. With no Order set,
        /// DataContractSerializer sorts members by name, so declaration position does not affect
        /// the serialized order.
        /// </summary>
        [DataMember]
        public string LevelCode1 { get; set; }

        [DataMember]
        public string SubscriptionCode { get; set; }

        [DataMember]
        public bool BillDataOption { get; set; }

        [DataMember]
        public bool FinPostingEnable { get; set; }

        [DataMember]
        public bool ProceeGlobalBillData { get; set; }

        [DataMember]
        public bool RunMinBrok { get; set; }

        [DataMember]
        public bool RunOneSideBrok { get; set; }

        /// <summary>
        /// A separate member from ExchangeOperation declared further down. Both are strings and are
        /// serialized under their own names, so a value set on one does not appear in the other.
        /// </summary>
        [DataMember]
        public string _ExchangeOperation { get; set; }

        [DataMember]
        public bool ApplyMarket { get; set; }

        [DataMember]
        public bool EnableChgOrderBrokProsFees { get; set; }

        [DataMember]
        public bool EnableProsFees { get; set; }

        [DataMember]
        public string ExchangeOperation { get; set; }

        [DataMember]
        public bool IgnoreSEBIRule { get; set; }

        [DataMember]
        public bool IncludeBF { get; set; }

        [DataMember]
        public bool MinBrokScripLevel { get; set; }

        [DataMember]
        public string Narration1 { get; set; }

        [DataMember]
        public string Narration2 { get; set; }

        [DataMember]
        public string Narration3 { get; set; }

        [DataMember]
        public string Narration4 { get; set; }

        [DataMember]
        public bool OptionPreCheck { get; set; }

        [DataMember]
        public string OptionSelect { get; set; }

        [DataMember]
        public bool ProceeBillData { get; set; }

        [DataMember]
        public string SubNARRATION1 { get; set; }

        [DataMember]
        public string SubNARRATION2 { get; set; }

        [DataMember]
        public string SubNARRATION3 { get; set; }

        [DataMember]
        public string SubNARRATION4 { get; set; }

        [DataMember]
        public string TDSAcc { get; set; }

        [DataMember]
        public string nRowHandle { get; set; }

        /// <summary>
        /// Credit and debit posting dates are separate members; neither is derived here from
        /// TransactionDate, FromDate or ToDate.
        /// </summary>
        [DataMember]
        public DateTime BillCrPostingDate { get; set; }

        [DataMember]
        public DateTime BillDrPostingDate { get; set; }

        /// <summary>
        /// String counterpart of the bool EnableChargeMinProsFees declared below; the two are
        /// independent.
        /// </summary>
        [DataMember]
        public string ChargeMinProsFees { get; set; }

        [DataMember]
        public string ChgOrderBrokProsFees { get; set; }

        [DataMember]
        public string DelBrokIgnoreScripSeperate { get; set; }

        /// <summary>
        /// Forms a range with ToDate declared below; the type itself neither orders nor validates
        /// the two dates.
        /// </summary>
        [DataMember]
        public DateTime FromDate { get; set; }

        [DataMember]
        public string NewGuidLines { get; set; }

        [DataMember]
        public string RegSubBrokOnly { get; set; }

        /// <summary>
        /// A string, while EnableRunCarryForBrok is a bool. Code reading one must not assume the
        /// other holds a matching value.
        /// </summary>
        [DataMember]
        public string RunCarryForBrok { get; set; }

        [DataMember]
        public string RunDelBrok { get; set; }

        [DataMember]
        public string RunOptWriteBrok { get; set; }

        [DataMember]
        public string RunTurnBrok { get; set; }

        [DataMember]
        public string SubBrokNarration { get; set; }

        [DataMember]
        public string TDSPer { get; set; }

        [DataMember]
        public string UseSelectedSeries { get; set; }

        [DataMember]
        public string _gcLicval { get; set; }

        [DataMember]
        public bool myCondition { get; set; }

        [DataMember]
        public string CSEGMENTPERMITTED { get; set; }

        [DataMember]
        public bool EnableChargeMinProsFees { get; set; }

        [DataMember]
        public bool EnableGenComContNo { get; set; }

        [DataMember]
        public bool EnableGenContNo { get; set; }

        [DataMember]
        public bool EnableIncAucContGen { get; set; }

        /// <summary>
        /// A bool alongside the separate bool EnableGenComContNo; each is serialized and read on
        /// its own.
        /// </summary>
        [DataMember]
        public bool GenComContNo { get; set; }

        [DataMember]
        public string OrderFlag { get; set; }

        [DataMember]
        public DateTime ToDate { get; set; }

        [DataMember]
        public DateTime TransactionDate { get; set; }

        [DataMember]
        public string WAPOPERATION { get; set; }

        [DataMember]
        public string IntradayzeroEnable { get; set; }

        /// <summary>
        /// Held as a string, unlike the int Settlement, so it is neither parsed nor range-checked
        /// here.
        /// </summary>
        [DataMember]
        public string ToSettleIn { get; set; }
    }
}

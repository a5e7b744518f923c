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
        public string SelectExchange { get; set; }

        [DataMember]
        public string SubBrokDate { get; set; }

        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string Settlement { get; set; }

        [DataMember]
        public string GroupCode { get; set; }

        [DataMember]
        public string LevelCode2 { get; set; }

        [DataMember]
        public string LevelCode3 { get; set; }

        [DataMember]
        public string LevelCode4 { get; set; }

        [DataMember]
        public string Number { get; set; }

        [DataMember]
        public string PostingEnable { get; set; }

        [DataMember]
        public string PostingEnable1 { get; set; }

        [DataMember]
        public string SubscriptionEnable1 { get; set; }

        [DataMember]
        public string EnableNewGuideLines { get; set; }

        [DataMember]
        public string EnableRunCarryForBrok { get; set; }

        [DataMember]
        public string EnableRunDelBrok { get; set; }

        [DataMember]
        public string EnableRunMinBrok { get; set; }

        [DataMember]
        public string EnableRunOneSideBrok { get; set; }

        [DataMember]
        public string EnableRunOptWriteBrok { get; set; }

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
        public string SubscriptionDate { get; set; }

        [DataMember]
        public string SubscriptionEnable { get; set; }

        [DataMember]
        public string SubscriptionSeriesCode { get; set; }

        [DataMember]
        public string SubscriptionSeriesName { get; set; }

        [DataMember]
        public string EnableBillDataOption { get; set; }

        [DataMember]
        public string LevelCode1 { get; set; }

        [DataMember]
        public string SubscriptionCode { get; set; }

        [DataMember]
        public string BillDataOption { get; set; }

        [DataMember]
        public string FinPostingEnable { get; set; }

        [DataMember]
        public string ProceeGlobalBillData { get; set; }

        [DataMember]
        public string RunMinBrok { get; set; }

        [DataMember]
        public string RunOneSideBrok { get; set; }

        [DataMember]
        public string _ExchangeOperation { get; set; }

        [DataMember]
        public string ApplyMarket { get; set; }

        [DataMember]
        public string EnableChgOrderBrokProsFees { get; set; }

        [DataMember]
        public string EnableProsFees { get; set; }

        [DataMember]
        public string ExchangeOperation { get; set; }

        [DataMember]
        public string IgnoreSEBIRule { get; set; }

        [DataMember]
        public string IncludeBF { get; set; }

        [DataMember]
        public string MinBrokScripLevel { get; set; }

        [DataMember]
        public string Narration1 { get; set; }

        [DataMember]
        public string Narration2 { get; set; }

        [DataMember]
        public string Narration3 { get; set; }

        [DataMember]
        public string Narration4 { get; set; }

        [DataMember]
        public string OptionPreCheck { get; set; }

        [DataMember]
        public string OptionSelect { get; set; }

        [DataMember]
        public string ProceeBillData { get; set; }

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

        [DataMember]
        public string BillCrPostingDate { get; set; }

        [DataMember]
        public string BillDrPostingDate { get; set; }

        [DataMember]
        public string ChargeMinProsFees { get; set; }

        [DataMember]
        public string ChgOrderBrokProsFees { get; set; }

        [DataMember]
        public string DelBrokIgnoreScripSeperate { get; set; }

        [DataMember]
        public string FromDate { get; set; }

        [DataMember]
        public string NewGuidLines { get; set; }

        [DataMember]
        public string RegSubBrokOnly { get; set; }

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
        public string myCondition { get; set; }

        [DataMember]
        public string CSEGMENTPERMITTED { get; set; }

        [DataMember]
        public string EnableChargeMinProsFees { get; set; }

        [DataMember]
        public string EnableGenComContNo { get; set; }

        [DataMember]
        public string EnableGenContNo { get; set; }

        [DataMember]
        public string EnableIncAucContGen { get; set; }

        [DataMember]
        public string GenComContNo { get; set; }

        [DataMember]
        public string OrderFlag { get; set; }

        [DataMember]
        public string ToDate { get; set; }

        [DataMember]
        public string TransactionDate { get; set; }

        [DataMember]
        public string WAPOPERATION { get; set; }
    }
}

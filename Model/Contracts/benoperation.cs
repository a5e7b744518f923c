using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class benoperation
    {
        [DataMember]
        public string tcselection { get; set; }

        [DataMember]
        public string DisableCtrl { get; set; }

        [DataMember]
        public string DateSetting { get; set; }

        [DataMember]
        public string listselection { get; set; }

        [DataMember]
        public string tcCriteria { get; set; }

        [DataMember]
        public string tcexchange { get; set; }

        [DataMember]
        public string tcchkCrBalInt { get; set; }

        [DataMember]
        public string tcchkSetoffBal { get; set; }

        [DataMember]
        public string lcBankNEFT { get; set; }

        [DataMember]
        public string TCFIRMNO { get; set; }

        [DataMember]
        public string lcBank { get; set; }

        [DataMember]
        public string tcgrdexchange { get; set; }

        [DataMember]
        public string tcseries1 { get; set; }

        [DataMember]
        public string TCCLBAL { get; set; }

        [DataMember]
        public string TCDISLEDBAL { get; set; }

        [DataMember]
        public string TCEXCLSPANTIMES { get; set; }

        [DataMember]
        public string TCHIGHVALFIRST { get; set; }

        [DataMember]
        public string chkEntireBank { get; set; }

        [DataMember]
        public string tcChngIntAbove { get; set; }

        [DataMember]
        public string tcNarration { get; set; }

        [DataMember]
        public string tcccboFirm { get; set; }

        [DataMember]
        public string tcchkEntireCompanies { get; set; }

        [DataMember]
        public string tcchkEntireExchange { get; set; }

        [DataMember]
        public string tcchkExclFO { get; set; }

        [DataMember]
        public string tcchkSetOffCash { get; set; }

        [DataMember]
        public string ccboOutputFormat { get; set; }

        [DataMember]
        public string ntxtIntAbove { get; set; }

        [DataMember]
        public string tcAgeingLimit { get; set; }

        [DataMember]
        public string tcChBounceTym { get; set; }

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

        [DataMember]
        public string AUTOHOLDSHAREINBEN { get; set; }

        [DataMember]
        public string TCADDPURCHASEHAIRCUT { get; set; }

        [DataMember]
        public string TCBENSELECTION { get; set; }

        [DataMember]
        public string TCBRANCHHOLDSELC { get; set; }

        [DataMember]
        public string TCIGMUTUAL { get; set; }

        [DataMember]
        public string TCIGNSQOFF { get; set; }

        [DataMember]
        public string TCIGPURSALE { get; set; }

        [DataMember]
        public string TCIGSTKVALFAC { get; set; }

        [DataMember]
        public string TCIMPDIRECT { get; set; }

        [DataMember]
        public string TCINCLCOLL { get; set; }

        [DataMember]
        public string TCINCLFOBAL { get; set; }

        [DataMember]
        public string TCINCLMARBAL { get; set; }

        [DataMember]
        public string TCINSPANMRG { get; set; }

        [DataMember]
        public string TCISIN { get; set; }

        [DataMember]
        public string TCPOAEFFBAL { get; set; }

        [DataMember]
        public string TCPROCREQQTY { get; set; }

        [DataMember]
        public string TCPRODFORMULA { get; set; }

        [DataMember]
        public string TCSTKHOLDDRFIN { get; set; }

        [DataMember]
        public string TCTRNMODECLR { get; set; }

        [DataMember]
        public string chkAccruedInterest { get; set; }

        [DataMember]
        public string tcDeliveryOrderAllow { get; set; }

        [DataMember]
        public string tcbrdetails { get; set; }

        [DataMember]
        public string tcfirm { get; set; }

        [DataMember]
        public string tcmarkettype { get; set; }

        [DataMember]
        public string tcproduct { get; set; }

        [DataMember]
        public string tcsettelementex1 { get; set; }

        [DataMember]
        public string tcsettelementex2 { get; set; }

        [DataMember]
        public string tcstate { get; set; }

        [DataMember]
        public string tntxtFinPer { get; set; }

        [DataMember]
        public string tntxtHairCut { get; set; }

        [DataMember]
        public string tntxtIgAmt { get; set; }

        [DataMember]
        public string tntxtIgPOAAmt { get; set; }

        [DataMember]
        public string tntxtOSSalePer { get; set; }

        [DataMember]
        public string tntxtSpanPer { get; set; }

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
        public string TCREASONFORTRANS { get; set; }

        [DataMember]
        public string TCZOOMDRFORMULA { get; set; }

        [DataMember]
        public string ccboNamingConvention { get; set; }

        [DataMember]
        public string ctxtBankName { get; set; }

        [DataMember]
        public string ctxtChequeDD { get; set; }

        [DataMember]
        public string nPartialsqoff { get; set; }

        [DataMember]
        public string ntxtAddlMargin { get; set; }

        [DataMember]
        public string ntxtMaxRetAmt { get; set; }

        [DataMember]
        public string spnBDRCode { get; set; }

        [DataMember]
        public string spnClTypeforComp { get; set; }

        [DataMember]
        public string spnClientCategory { get; set; }

        [DataMember]
        public string spnProdTypeforComp { get; set; }

        [DataMember]
        public string spnStockTime { get; set; }

        [DataMember]
        public string spnTotDays { get; set; }

        [DataMember]
        public string tcBatNo { get; set; }

        [DataMember]
        public string tcCashBank { get; set; }

        [DataMember]
        public string tcCloseout { get; set; }

        [DataMember]
        public string tcCrSaleHairCut { get; set; }

        [DataMember]
        public string tcExchange { get; set; }

        [DataMember]
        public string tcExportDataFor { get; set; }

        [DataMember]
        public string tcPenPercent1 { get; set; }

        [DataMember]
        public string tcVoucherNo { get; set; }

        [DataMember]
        public string tcchkEntireBank { get; set; }

        [DataMember]
        public string tchkEntireAc { get; set; }

        [DataMember]
        public string tchkPageSkip { get; set; }

        [DataMember]
        public string tcstatus { get; set; }

        [DataMember]
        public string tnHairCut { get; set; }

        [DataMember]
        public string tnShortAcc { get; set; }

        [DataMember]
        public string tnStkHoldLedDr { get; set; }

        [DataMember]
        public string tnage { get; set; }

        [DataMember]
        public string tnignoreamt { get; set; }

        [DataMember]
        public string tntCashBankBalance { get; set; }

        [DataMember]
        public string tntxtHaircut { get; set; }

        [DataMember]
        public string tntxtOssalesper { get; set; }

        [DataMember]
        public string tntxtProfitpercentage { get; set; }

        [DataMember]
        public string tntxtSchemePer { get; set; }

        [DataMember]
        public string tntxtlosspercentage { get; set; }

        [DataMember]
        public string tcDocument { get; set; }

        [DataMember]
        public string tcchkentireclients { get; set; }

        [DataMember]
        public string tctxtSpecialMessage { get; set; }

        [DataMember]
        public string tnchkExclFO { get; set; }

        [DataMember]
        public string tntxtBatchNo { get; set; }
    }
}

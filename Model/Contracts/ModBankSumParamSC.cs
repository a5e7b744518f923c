using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModBankSumParamSC
    {
        [DataMember]
        public string tnAngleselection { get; set; }

        [DataMember]
        public string tcCsvName { get; set; }

        [DataMember]
        public string tcOption { get; set; }

        [DataMember]
        public string tdRecouptodate { get; set; }

        [DataMember]
        public string tcOperation { get; set; }

        [DataMember]
        public string tcReportingexchangecode { get; set; }

        [DataMember]
        public string tdMarketdate { get; set; }

        [DataMember]
        public string tnIncludebenmarginaccount { get; set; }

        [DataMember]
        public string tcClearingcode { get; set; }

        [DataMember]
        public string tcNbfcFirmnumber { get; set; }

        [DataMember]
        public string tcOtherchargecode { get; set; }

        [DataMember]
        public string tcSecurityFirmnumber { get; set; }

        [DataMember]
        public string tcTurnovercode { get; set; }

        [DataMember]
        public string tdBentopoolenddate { get; set; }

        [DataMember]
        public string tdFinancialupto { get; set; }

        [DataMember]
        public string tdTransaction { get; set; }

        [DataMember]
        public string tnInExAsVal { get; set; }

        [DataMember]
        public string tnMg13varfile { get; set; }

        [DataMember]
        public string tnUsevaluedate { get; set; }

        [DataMember]
        public string PreFinancialYear { get; set; }

        [DataMember]
        public string UserState { get; set; }

        [DataMember]
        public string tcCccode { get; set; }

        [DataMember]
        public string tcClearbalance { get; set; }

        [DataMember]
        public string tcCommodityfirmnumber { get; set; }

        [DataMember]
        public string tcExchangefilter { get; set; }

        [DataMember]
        public string tcIncludeMarginaccount { get; set; }

        [DataMember]
        public string tcInstrumentnumber { get; set; }

        [DataMember]
        public string tcIssuebank { get; set; }

        [DataMember]
        public string tcRemarks { get; set; }

        [DataMember]
        public string tcReportingexchangesegment { get; set; }

        [DataMember]
        public string tcSegment { get; set; }

        [DataMember]
        public string tcTypeofinstrument { get; set; }

        [DataMember]
        public string tdBentopoolstartdate { get; set; }

        [DataMember]
        public string tdEPIDate { get; set; }

        [DataMember]
        public string tdEndDate { get; set; }

        [DataMember]
        public string tdEpndate { get; set; }

        [DataMember]
        public string tdExpirydate { get; set; }

        [DataMember]
        public string tdIssuedate { get; set; }

        [DataMember]
        public string tnAdditionalpercentage { get; set; }

        [DataMember]
        public string tnAutoPropFundAloc { get; set; }

        [DataMember]
        public string tnBodallocation { get; set; }

        [DataMember]
        public string tnCorporatevaluation { get; set; }

        [DataMember]
        public string tnDaytodaypledge { get; set; }

        [DataMember]
        public string tnEquiteOrComm { get; set; }

        [DataMember]
        public string tnExcludePro { get; set; }

        [DataMember]
        public string tnExcludebill { get; set; }

        [DataMember]
        public string tnExcludecustodian { get; set; }

        [DataMember]
        public string tnFundsamount { get; set; }

        [DataMember]
        public string tnGrossDebtorsCreditors { get; set; }

        [DataMember]
        public string tnIgnoresubbroker { get; set; }

        [DataMember]
        public string tnIncludeInstclient { get; set; }

        [DataMember]
        public string tnIncludeMtfcashcollateral { get; set; }

        [DataMember]
        public string tnIncludebentopoolstk { get; set; }

        [DataMember]
        public string tnIncludecashcollateral { get; set; }

        [DataMember]
        public string tnIncludeccpledgestocks { get; set; }

        [DataMember]
        public string tnIncludemarginaccount { get; set; }

        [DataMember]
        public string tnIncludemarginaccountSeg { get; set; }

        [DataMember]
        public string tnOnlyUccRegistered { get; set; }

        [DataMember]
        public string tnRecomade { get; set; }

        [DataMember]
        public string tnReconciledbalanceonly { get; set; }

        [DataMember]
        public string tnUseAgreementnumber { get; set; }

        [DataMember]
        public string tnViewOnlyAloc { get; set; }
    }
}

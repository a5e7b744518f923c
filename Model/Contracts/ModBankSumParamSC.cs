/*
 * Bundles a parameter set into one data contract. It holds file, option, exchange, segment, firm
 * and instrument strings, many DateTime boundaries, two double amounts and a large set of
 * tn-prefixed ints. The DataContractSerializer runs no constructors or initializers, so an absent
 * member keeps its type's default. That default is null for strings and the list, 0 for numbers,
 * and DateTime.MinValue for dates.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModBankSumParamSC
    {
        /// <summary>
        /// This is a list, unlike the single int tnAngleselection on ModBreakupParamSC. It is null
        /// when its element is absent, so callers must check before iterating.
        /// </summary>
        [DataMember]
        public List<int> tnAngleselection { get; set; }

        [DataMember]
        public string tcCsvName { get; set; }

        [DataMember]
        public string tcOption { get; set; }

        /// <summary>
        /// Every td member is a non-nullable DateTime, so an unset date cannot be told apart from a
        /// deliberate DateTime.MinValue.
        /// </summary>
        [DataMember]
        public DateTime tdRecouptodate { get; set; }

        [DataMember]
        public string tcOperation { get; set; }

        [DataMember]
        public string tcReportingexchangecode { get; set; }

        [DataMember]
        public DateTime tdMarketdate { get; set; }

        /// <summary>
        /// tnIncludebenmarginaccount, tnIncludemarginaccount, tnIncludemarginaccountSeg and the
        /// string tcIncludeMarginaccount are four distinct serialized names, and setting one does
        /// not set the others.
        /// </summary>
        [DataMember]
        public int tnIncludebenmarginaccount { get; set; }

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
        public DateTime tdBentopoolenddate { get; set; }

        [DataMember]
        public DateTime tdFinancialupto { get; set; }

        [DataMember]
        public DateTime tdTransaction { get; set; }

        [DataMember]
        public int tnInExAsVal { get; set; }

        [DataMember]
        public int tnMg13varfile { get; set; }

        [DataMember]
        public int tnUsevaluedate { get; set; }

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

        /// <summary>
        /// This is a free-text string, and the contract sets no length limit.
        /// </summary>
        [DataMember]
        public string tcRemarks { get; set; }

        [DataMember]
        public string tcReportingexchangesegment { get; set; }

        [DataMember]
        public string tcSegment { get; set; }

        [DataMember]
        public string tcTypeofinstrument { get; set; }

        [DataMember]
        public DateTime tdBentopoolstartdate { get; set; }

        [DataMember]
        public DateTime tdEPIDate { get; set; }

        [DataMember]
        public DateTime tdEndDate { get; set; }

        [DataMember]
        public DateTime tdEpndate { get; set; }

        [DataMember]
        public DateTime tdExpirydate { get; set; }

        [DataMember]
        public DateTime tdIssuedate { get; set; }

        /// <summary>
        /// tnAdditionalpercentage and tnFundsamount are doubles despite the tn prefix, so they can
        /// carry fractions, while the other tn members cannot.
        /// </summary>
        [DataMember]
        public double tnAdditionalpercentage { get; set; }

        [DataMember]
        public int tnAutoPropFundAloc { get; set; }

        [DataMember]
        public int tnBodallocation { get; set; }

        [DataMember]
        public int tnCorporatevaluation { get; set; }

        [DataMember]
        public int tnDaytodaypledge { get; set; }

        [DataMember]
        public int tnEquiteOrComm { get; set; }

        [DataMember]
        public int tnExcludePro { get; set; }

        [DataMember]
        public int tnExcludebill { get; set; }

        [DataMember]
        public int tnExcludecustodian { get; set; }

        [DataMember]
        public double tnFundsamount { get; set; }

        [DataMember]
        public int tnGrossDebtorsCreditors { get; set; }

        [DataMember]
        public int tnIgnoresubbroker { get; set; }

        [DataMember]
        public int tnIncludeInstclient { get; set; }

        [DataMember]
        public int tnIncludeMtfcashcollateral { get; set; }

        [DataMember]
        public int tnIncludebentopoolstk { get; set; }

        [DataMember]
        public int tnIncludecashcollateral { get; set; }

        [DataMember]
        public int tnIncludeccpledgestocks { get; set; }

        [DataMember]
        public int tnIncludemarginaccount { get; set; }

        [DataMember]
        public int tnIncludemarginaccountSeg { get; set; }

        [DataMember]
        public int tnOnlyUccRegistered { get; set; }

        [DataMember]
        public int tnRecomade { get; set; }

        [DataMember]
        public int tnReconciledbalanceonly { get; set; }

        [DataMember]
        public int tnUseAgreementnumber { get; set; }

        /// <summary>
        /// No DataMember here sets Order, so the DataContractSerializer writes members
        /// alphabetically, and the declaration order does not fix the wire order.
        /// </summary>
        [DataMember]
        public int tnViewOnlyAloc { get; set; }
    }
}

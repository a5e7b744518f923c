using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ShortageDeliveryEntity
    {
        [DataMember]
        public string AngleSelection { get; set; }

        [DataMember]
        public string OperatorCriteria { get; set; }

        [DataMember]
        public string ZipFileName { get; set; }

        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string DematFilter { get; set; }

        [DataMember]
        public string ExchangeCode { get; set; }

        [DataMember]
        public string NodelFilter { get; set; }

        [DataMember]
        public string OptionType { get; set; }

        [DataMember]
        public string PhysicalFilter { get; set; }

        [DataMember]
        public string Settlement { get; set; }

        [DataMember]
        public string SettlementFilter { get; set; }

        [DataMember]
        public string TransactionType { get; set; }

        [DataMember]
        public string FutureGroup { get; set; }

        [DataMember]
        public string MrgnStk { get; set; }

        [DataMember]
        public string MultipleExchange { get; set; }

        [DataMember]
        public string NoOfCopies { get; set; }

        [DataMember]
        public string OrderBy { get; set; }

        [DataMember]
        public string ReportType { get; set; }

        [DataMember]
        public string ShortageToFromExch { get; set; }

        [DataMember]
        public string tdMarketdate { get; set; }

        [DataMember]
        public string tlDeductrepledge { get; set; }

        [DataMember]
        public string tnAddbacktopoa { get; set; }

        [DataMember]
        public string tnAscendingOrder { get; set; }

        [DataMember]
        public string tnGrosslevelRRQ { get; set; }

        [DataMember]
        public string tnIncludeNonPoastocks { get; set; }

        [DataMember]
        public string tnMarketHoursPayin { get; set; }

        [DataMember]
        public string tnUseAgreementnumber { get; set; }

        [DataMember]
        public string Exportearlypayinfile { get; set; }

        [DataMember]
        public string MultipleGroup { get; set; }

        [DataMember]
        public string OperationName { get; set; }

        [DataMember]
        public string TransactionDate { get; set; }

        [DataMember]
        public string TransactionTypeName { get; set; }

        [DataMember]
        public string ZipFileName_1 { get; set; }

        [DataMember]
        public string ZipFileName_2 { get; set; }

        [DataMember]
        public string passCSVFile { get; set; }

        [DataMember]
        public string tcNbfcfirm { get; set; }

        [DataMember]
        public string tcPoatomarketpayinsettlementfilter { get; set; }

        [DataMember]
        public string tcProductfilter { get; set; }

        [DataMember]
        public string tccsvfilename { get; set; }

        [DataMember]
        public string tdPrevtransactiondate { get; set; }

        [DataMember]
        public string tdRepledgeexecutiondate { get; set; }

        [DataMember]
        public string tnEncyrption { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class NotionalPrfLossFilterCriteria
    {
        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public string CashString { get; set; }

        [DataMember]
        public string FoString { get; set; }

        [DataMember]
        public string TransactionDate { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string ClientListAngleSelection { get; set; }

        [DataMember]
        public string FormType { get; set; }

        [DataMember]
        public string SortingBy { get; set; }

        [DataMember]
        public string tcClientfilter { get; set; }

        [DataMember]
        public string tlIncludebf { get; set; }

        [DataMember]
        public string BillFilterString { get; set; }

        [DataMember]
        public string tcEndclientname { get; set; }

        [DataMember]
        public string tcStartclientname { get; set; }

        [DataMember]
        public string CrCashString { get; set; }

        [DataMember]
        public string DrCashString { get; set; }

        [DataMember]
        public string EntireAccounts { get; set; }

        [DataMember]
        public string FoCString { get; set; }

        [DataMember]
        public string FoDString { get; set; }

        [DataMember]
        public string tcEndclientcode { get; set; }

        [DataMember]
        public string tcStartclientcode { get; set; }

        [DataMember]
        public string FileName { get; set; }

        [DataMember]
        public string ExchangeBookType { get; set; }

        [DataMember]
        public string PageSkipPerClient { get; set; }

        [DataMember]
        public string tnProductcode { get; set; }

        [DataMember]
        public string EndDate { get; set; }

        [DataMember]
        public string OperatorCriteria { get; set; }

        [DataMember]
        public string ClientSelection { get; set; }

        [DataMember]
        public string ReportType { get; set; }

        [DataMember]
        public string StockExchange { get; set; }

        [DataMember]
        public string tlOptionsatprevclose { get; set; }

        [DataMember]
        public string StartDate { get; set; }

        [DataMember]
        public string tcReportPDF { get; set; }

        [DataMember]
        public string tnOnlyFailure { get; set; }

        [DataMember]
        public string tnPrintbouncedContract { get; set; }

        [DataMember]
        public string EndCode { get; set; }

        [DataMember]
        public string NoOfCopies { get; set; }

        [DataMember]
        public string OptionType { get; set; }

        [DataMember]
        public string StartCode { get; set; }

        [DataMember]
        public string StockExchangeCode { get; set; }

        [DataMember]
        public string tlOnMarketRate { get; set; }

        [DataMember]
        public string FinEndDate { get; set; }

        [DataMember]
        public string preFinancialyear { get; set; }

        [DataMember]
        public string BuySell { get; set; }

        [DataMember]
        public string CScripcode { get; set; }

        [DataMember]
        public string OptionParam { get; set; }

        [DataMember]
        public string Physicalstring { get; set; }

        [DataMember]
        public string Pickltp { get; set; }

        [DataMember]
        public string reportfostring { get; set; }
    }
}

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
        public DateTime TransactionDate { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public int ClientListAngleSelection { get; set; }

        [DataMember]
        public FormTypeName FormType { get; set; }

        [DataMember]
        public string SortingBy { get; set; }

        [DataMember]
        public string tcClientfilter { get; set; }

        [DataMember]
        public bool tlIncludebf { get; set; }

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
        public int EntireAccounts { get; set; }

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
        public int PageSkipPerClient { get; set; }

        [DataMember]
        public int tnProductcode { get; set; }

        [DataMember]
        public DateTime EndDate { get; set; }

        [DataMember]
        public string OperatorCriteria { get; set; }

        [DataMember]
        public int ClientSelection { get; set; }

        [DataMember]
        public string ReportType { get; set; }

        [DataMember]
        public bool StockExchange { get; set; }

        [DataMember]
        public bool tlOptionsatprevclose { get; set; }

        [DataMember]
        public DateTime StartDate { get; set; }

        [DataMember]
        public string tcReportPDF { get; set; }

        [DataMember]
        public int tnOnlyFailure { get; set; }

        [DataMember]
        public int tnPrintbouncedContract { get; set; }

        [DataMember]
        public string EndCode { get; set; }

        [DataMember]
        public int NoOfCopies { get; set; }

        [DataMember]
        public string OptionType { get; set; }

        [DataMember]
        public string StartCode { get; set; }

        [DataMember]
        public int StockExchangeCode { get; set; }

        [DataMember]
        public bool tlOnMarketRate { get; set; }

        [DataMember]
        public DateTime FinEndDate { get; set; }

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
        public bool Pickltp { get; set; }

        [DataMember]
        public string reportfostring { get; set; }
    }
}

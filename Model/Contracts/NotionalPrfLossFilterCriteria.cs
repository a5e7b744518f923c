/*
 * Holds a wide set of report selection values as one serializable object: client and code ranges,
 * dates, exchange and product choices, and output options such as copies and PDF name. Every
 * property keeps its value in a private field. Reads return that field directly. Writes pass the
 * field by reference, the new value and the property's name as a string to SetValue from the
 * generic ModelBase base class, with this class as the type argument. Because [DataMember] sits on
 * the properties, a DataContractSerializer that rebuilds the object also writes through those
 * setters. No property checks its input, so ranges, date order and start/end pairs are left to the
 * code that reads the object.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class NotionalPrfLossFilterCriteria : ModelBase<NotionalPrfLossFilterCriteria>
    {
        /// <summary>
        /// The backing field carries no [DataMember]. Serialization reaches it only through the
        /// OOWNCODE property, and the same holds for every other pair in this class.
        /// </summary>
        private string m_OOWNCODE;

        [DataMember]
        public string OOWNCODE
        {
            get { return m_OOWNCODE; }
            // The last argument is the property name as a literal. Renaming the property without
            // this string leaves the two out of step, and every setter below follows the same
            // pattern.
            set { SetValue(ref m_OOWNCODE, value, "OOWNCODE"); }
        }

        private string m_CashString;

        [DataMember]
        public string CashString
        {
            get { return m_CashString; }
            set { SetValue(ref m_CashString, value, "CashString"); }
        }

        private string m_FoString;

        [DataMember]
        public string FoString
        {
            get { return m_FoString; }
            set { SetValue(ref m_FoString, value, "FoString"); }
        }

        /// <summary>
        /// DateTime is a value type, so an unset TransactionDate holds DateTime.MinValue rather
        /// than null. Code reading it cannot tell a missing date from that earliest date.
        /// </summary>
        private DateTime m_TransactionDate;

        [DataMember]
        public DateTime TransactionDate
        {
            get { return m_TransactionDate; }
            set { SetValue(ref m_TransactionDate, value, "TransactionDate"); }
        }

        private string m_FIBSACCT;

        [DataMember]
        public string FIBSACCT
        {
            get { return m_FIBSACCT; }
            set { SetValue(ref m_FIBSACCT, value, "FIBSACCT"); }
        }

        /// <summary>
        /// A plain int selection that is 0 when unset. Any integer, including a negative one, is
        /// stored because the setter passes the value straight to SetValue.
        /// </summary>
        private int m_ClientListAngleSelection;

        [DataMember]
        public int ClientListAngleSelection
        {
            get { return m_ClientListAngleSelection; }
            set { SetValue(ref m_ClientListAngleSelection, value, "ClientListAngleSelection"); }
        }

        /// <summary>
        /// Typed as FormTypeName rather than as a string or an int, so only values of that type can
        /// be assigned.
        /// </summary>
        private FormTypeName m_FormType;

        [DataMember]
        public FormTypeName FormType
        {
            get { return m_FormType; }
            set { SetValue(ref m_FormType, value, "FormType"); }
        }

        private string m_SortingBy;

        [DataMember]
        public string SortingBy
        {
            get { return m_SortingBy; }
            set { SetValue(ref m_SortingBy, value, "SortingBy"); }
        }

        private string m_tcClientfilter;

        [DataMember]
        public string tcClientfilter
        {
            get { return m_tcClientfilter; }
            set { SetValue(ref m_tcClientfilter, value, "tcClientfilter"); }
        }

        /// <summary>
        /// Bool members such as this one default to false. A flag that a serialized payload omits
        /// therefore reads as off.
        /// </summary>
        private bool m_tlIncludebf;

        [DataMember]
        public bool tlIncludebf
        {
            get { return m_tlIncludebf; }
            set { SetValue(ref m_tlIncludebf, value, "tlIncludebf"); }
        }

        private string m_BillFilterString;

        [DataMember]
        public string BillFilterString
        {
            get { return m_BillFilterString; }
            set { SetValue(ref m_BillFilterString, value, "BillFilterString"); }
        }

        /// <summary>
        /// tcStartclientname and tcEndclientname form a pair, as do the client codes,
        /// StartCode/EndCode and StartDate/EndDate. Nothing in the class compares the two halves,
        /// so an end value before its start is kept as given.
        /// </summary>
        private string m_tcEndclientname;

        [DataMember]
        public string tcEndclientname
        {
            get { return m_tcEndclientname; }
            set { SetValue(ref m_tcEndclientname, value, "tcEndclientname"); }
        }

        private string m_tcStartclientname;

        [DataMember]
        public string tcStartclientname
        {
            get { return m_tcStartclientname; }
            set { SetValue(ref m_tcStartclientname, value, "tcStartclientname"); }
        }

        /// <summary>
        /// CrCashString and DrCashString, like FoCString and FoDString below, are separate strings
        /// that are set one at a time. Assigning one never changes its partner.
        /// </summary>
        private string m_CrCashString;

        [DataMember]
        public string CrCashString
        {
            get { return m_CrCashString; }
            set { SetValue(ref m_CrCashString, value, "CrCashString"); }
        }

        private string m_DrCashString;

        [DataMember]
        public string DrCashString
        {
            get { return m_DrCashString; }
            set { SetValue(ref m_DrCashString, value, "DrCashString"); }
        }

        /// <summary>
        /// Held as an int rather than a bool, so values other than 0 and 1 pass through unchanged.
        /// </summary>
        private int m_EntireAccounts;

        [DataMember]
        public int EntireAccounts
        {
            get { return m_EntireAccounts; }
            set { SetValue(ref m_EntireAccounts, value, "EntireAccounts"); }
        }

        private string m_FoCString;

        [DataMember]
        public string FoCString
        {
            get { return m_FoCString; }
            set { SetValue(ref m_FoCString, value, "FoCString"); }
        }

        private string m_FoDString;

        [DataMember]
        public string FoDString
        {
            get { return m_FoDString; }
            set { SetValue(ref m_FoDString, value, "FoDString"); }
        }

        /// <summary>
        /// Strings start as null, not empty, until a value is assigned or deserialized. A reader
        /// that concatenates or compares these without a null check sees null for any unset code.
        /// </summary>
        private string m_tcEndclientcode;

        [DataMember]
        public string tcEndclientcode
        {
            get { return m_tcEndclientcode; }
            set { SetValue(ref m_tcEndclientcode, value, "tcEndclientcode"); }
        }

        private string m_tcStartclientcode;

        [DataMember]
        public string tcStartclientcode
        {
            get { return m_tcStartclientcode; }
            set { SetValue(ref m_tcStartclientcode, value, "tcStartclientcode"); }
        }

        private string m_FileName;

        [DataMember]
        public string FileName
        {
            get { return m_FileName; }
            set { SetValue(ref m_FileName, value, "FileName"); }
        }

        private string m_ExchangeBookType;

        [DataMember]
        public string ExchangeBookType
        {
            get { return m_ExchangeBookType; }
            set { SetValue(ref m_ExchangeBookType, value, "ExchangeBookType"); }
        }

        /// <summary>
        /// Defaults to 0 and accepts negative values. No lower or upper bound is applied here.
        /// </summary>
        private int m_PageSkipPerClient;

        [DataMember]
        public int PageSkipPerClient
        {
            get { return m_PageSkipPerClient; }
            set { SetValue(ref m_PageSkipPerClient, value, "PageSkipPerClient"); }
        }

        private int m_tnProductcode;

        [DataMember]
        public int tnProductcode
        {
            get { return m_tnProductcode; }
            set { SetValue(ref m_tnProductcode, value, "tnProductcode"); }
        }

        /// <summary>
        /// EndDate and StartDate further down are independent. If both are unset, they both equal
        /// DateTime.MinValue, so the range is a single instant.
        /// </summary>
        private DateTime m_EndDate;

        [DataMember]
        public DateTime EndDate
        {
            get { return m_EndDate; }
            set { SetValue(ref m_EndDate, value, "EndDate"); }
        }

        private string m_OperatorCriteria;

        [DataMember]
        public string OperatorCriteria
        {
            get { return m_OperatorCriteria; }
            set { SetValue(ref m_OperatorCriteria, value, "OperatorCriteria"); }
        }

        private int m_ClientSelection;

        [DataMember]
        public int ClientSelection
        {
            get { return m_ClientSelection; }
            set { SetValue(ref m_ClientSelection, value, "ClientSelection"); }
        }

        private string m_ReportType;

        [DataMember]
        public string ReportType
        {
            get { return m_ReportType; }
            set { SetValue(ref m_ReportType, value, "ReportType"); }
        }

        /// <summary>
        /// StockExchange is a bool and StockExchangeCode further down is an int. They are stored
        /// separately, and the class does not keep one consistent with the other.
        /// </summary>
        private bool m_StockExchange;

        [DataMember]
        public bool StockExchange
        {
            get { return m_StockExchange; }
            set { SetValue(ref m_StockExchange, value, "StockExchange"); }
        }

        private bool m_tlOptionsatprevclose;

        [DataMember]
        public bool tlOptionsatprevclose
        {
            get { return m_tlOptionsatprevclose; }
            set { SetValue(ref m_tlOptionsatprevclose, value, "tlOptionsatprevclose"); }
        }

        private DateTime m_StartDate;

        [DataMember]
        public DateTime StartDate
        {
            get { return m_StartDate; }
            set { SetValue(ref m_StartDate, value, "StartDate"); }
        }

        private string m_tcReportPDF;

        [DataMember]
        public string tcReportPDF
        {
            get { return m_tcReportPDF; }
            set { SetValue(ref m_tcReportPDF, value, "tcReportPDF"); }
        }

        /// <summary>
        /// tnOnlyFailure and tnPrintbouncedContract are ints, not bools. Each keeps whatever
        /// integer is assigned to it.
        /// </summary>
        private int m_tnOnlyFailure;

        [DataMember]
        public int tnOnlyFailure
        {
            get { return m_tnOnlyFailure; }
            set { SetValue(ref m_tnOnlyFailure, value, "tnOnlyFailure"); }
        }

        private int m_tnPrintbouncedContract;

        [DataMember]
        public int tnPrintbouncedContract
        {
            get { return m_tnPrintbouncedContract; }
            set { SetValue(ref m_tnPrintbouncedContract, value, "tnPrintbouncedContract"); }
        }

        private string m_EndCode;

        [DataMember]
        public string EndCode
        {
            get { return m_EndCode; }
            set { SetValue(ref m_EndCode, value, "EndCode"); }
        }

        /// <summary>
        /// NoOfCopies starts at 0, and no minimum of one is enforced.
        /// </summary>
        private int m_NoOfCopies;

        [DataMember]
        public int NoOfCopies
        {
            get { return m_NoOfCopies; }
            set { SetValue(ref m_NoOfCopies, value, "NoOfCopies"); }
        }

        private string m_OptionType;

        [DataMember]
        public string OptionType
        {
            get { return m_OptionType; }
            set { SetValue(ref m_OptionType, value, "OptionType"); }
        }

        private string m_StartCode;

        [DataMember]
        public string StartCode
        {
            get { return m_StartCode; }
            set { SetValue(ref m_StartCode, value, "StartCode"); }
        }

        private int m_StockExchangeCode;

        [DataMember]
        public int StockExchangeCode
        {
            get { return m_StockExchangeCode; }
            set { SetValue(ref m_StockExchangeCode, value, "StockExchangeCode"); }
        }

        private bool m_tlOnMarketRate;

        [DataMember]
        public bool tlOnMarketRate
        {
            get { return m_tlOnMarketRate; }
            set { SetValue(ref m_tlOnMarketRate, value, "tlOnMarketRate"); }
        }

        /// <summary>
        /// FinEndDate is a DateTime, while preFinancialyear just below is a string. Neither value
        /// is derived from the other.
        /// </summary>
        private DateTime m_FinEndDate;

        [DataMember]
        public DateTime FinEndDate
        {
            get { return m_FinEndDate; }
            set { SetValue(ref m_FinEndDate, value, "FinEndDate"); }
        }

        private string m_preFinancialyear;

        [DataMember]
        public string preFinancialyear
        {
            get { return m_preFinancialyear; }
            set { SetValue(ref m_preFinancialyear, value, "preFinancialyear"); }
        }

        private string m_BuySell;

        [DataMember]
        public string BuySell
        {
            get { return m_BuySell; }
            set { SetValue(ref m_BuySell, value, "BuySell"); }
        }

        private string m_CScripcode;

        [DataMember]
        public string CScripcode
        {
            get { return m_CScripcode; }
            set { SetValue(ref m_CScripcode, value, "CScripcode"); }
        }

        private string m_OptionParam;

        [DataMember]
        public string OptionParam
        {
            get { return m_OptionParam; }
            set { SetValue(ref m_OptionParam, value, "OptionParam"); }
        }

        private string m_Physicalstring;

        [DataMember]
        public string Physicalstring
        {
            get { return m_Physicalstring; }
            set { SetValue(ref m_Physicalstring, value, "Physicalstring"); }
        }

        /// <summary>
        /// Pickltp, like the other bools, is false unless it is set.
        /// </summary>
        private bool m_Pickltp;

        [DataMember]
        public bool Pickltp
        {
            get { return m_Pickltp; }
            set { SetValue(ref m_Pickltp, value, "Pickltp"); }
        }

        /// <summary>
        /// reportfostring is the last member. It is a plain string that is independent of FoString.
        /// </summary>
        private string m_reportfostring;

        [DataMember]
        public string reportfostring
        {
            get { return m_reportfostring; }
            set { SetValue(ref m_reportfostring, value, "reportfostring"); }
        }
    }
}

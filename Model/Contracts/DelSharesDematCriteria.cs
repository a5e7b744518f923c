/*
 * Gathers criteria for a demat share run into one serializable object: an owner code, dates,
 * filter and criteria strings, integer selection switches, report and file options, and a set of
 * Exch-prefixed filters that sits beside the general ones. Every property is a private field plus
 * a getter and a setter that hands the field by ref, the new value and the property's own name to
 * SetValue from ModelBase. When DataContractSerializer reads the object it calls those setters, so
 * callers and the serializer fill it through the same path. Members go on the wire ordered by
 * name, not by declaration.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Derives from ModelBase over its own type, which supplies the SetValue every setter calls.
    /// </summary>
    [DataContract]
    public class DelSharesDematCriteria : ModelBase<DelSharesDematCriteria>
    {
        /// <summary>
        /// The setter never assigns this field directly; it changes only through SetValue, which
        /// receives it by ref.
        /// </summary>
        private string m_OOWNCODE;

        [DataMember]
        public string OOWNCODE
        {
            get { return m_OOWNCODE; }
            // The name literal is not checked by the compiler, so renaming the property leaves the
            // string stale unless it is edited too.
            set { SetValue(ref m_OOWNCODE, value, "OOWNCODE"); }
        }

        /// <summary>
        /// Reads DateTime.MinValue until set, since DateTime is a value type.
        /// </summary>
        private DateTime m_TransactionDate;

        [DataMember]
        public DateTime TransactionDate
        {
            get { return m_TransactionDate; }
            set { SetValue(ref m_TransactionDate, value, "TransactionDate"); }
        }

        /// <summary>
        /// CashString and FoString are parallel free-text fields; this type neither builds nor
        /// checks their content.
        /// </summary>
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
        /// DematAngleselection, AngleSelection, ClientAngleSelection and ExchAngleSelection are
        /// plain integers with no range check here, and each starts at 0.
        /// </summary>
        private int m_DematAngleselection;

        [DataMember]
        public int DematAngleselection
        {
            get { return m_DematAngleselection; }
            set { SetValue(ref m_DematAngleselection, value, "DematAngleselection"); }
        }

        private int m_AngleSelection;

        [DataMember]
        public int AngleSelection
        {
            get { return m_AngleSelection; }
            set { SetValue(ref m_AngleSelection, value, "AngleSelection"); }
        }

        private int m_ClientAngleSelection;

        [DataMember]
        public int ClientAngleSelection
        {
            get { return m_ClientAngleSelection; }
            set { SetValue(ref m_ClientAngleSelection, value, "ClientAngleSelection"); }
        }

        /// <summary>
        /// Typed as FormTypeName, so its serialized form follows that type's own contract.
        /// </summary>
        private FormTypeName m_FormType;

        [DataMember]
        public FormTypeName FormType
        {
            get { return m_FormType; }
            set { SetValue(ref m_FormType, value, "FormType"); }
        }

        /// <summary>
        /// The Filter and Criteria strings are carried verbatim; null and empty are both accepted
        /// and stay distinct on the wire, null as a nil element and empty as an empty one.
        /// </summary>
        private string m_SaudaFilter;

        [DataMember]
        public string SaudaFilter
        {
            get { return m_SaudaFilter; }
            set { SetValue(ref m_SaudaFilter, value, "SaudaFilter"); }
        }

        private string m_OperatorCriteria;

        [DataMember]
        public string OperatorCriteria
        {
            get { return m_OperatorCriteria; }
            set { SetValue(ref m_OperatorCriteria, value, "OperatorCriteria"); }
        }

        private string m_ClientFilter;

        [DataMember]
        public string ClientFilter
        {
            get { return m_ClientFilter; }
            set { SetValue(ref m_ClientFilter, value, "ClientFilter"); }
        }

        private string m_DematFilter;

        [DataMember]
        public string DematFilter
        {
            get { return m_DematFilter; }
            set { SetValue(ref m_DematFilter, value, "DematFilter"); }
        }

        private string m_ScripFilter;

        [DataMember]
        public string ScripFilter
        {
            get { return m_ScripFilter; }
            set { SetValue(ref m_ScripFilter, value, "ScripFilter"); }
        }

        private string m_NodelivFilter;

        [DataMember]
        public string NodelivFilter
        {
            get { return m_NodelivFilter; }
            set { SetValue(ref m_NodelivFilter, value, "NodelivFilter"); }
        }

        private string m_ShrinoutFilter;

        [DataMember]
        public string ShrinoutFilter
        {
            get { return m_ShrinoutFilter; }
            set { SetValue(ref m_ShrinoutFilter, value, "ShrinoutFilter"); }
        }

        /// <summary>
        /// FIBSACCT is a string with no format rule in this type.
        /// </summary>
        private string m_FIBSACCT;

        [DataMember]
        public string FIBSACCT
        {
            get { return m_FIBSACCT; }
            set { SetValue(ref m_FIBSACCT, value, "FIBSACCT"); }
        }

        /// <summary>
        /// An int with no bounds; a negative value is stored as given.
        /// </summary>
        private int m_PageSkipPerClient;

        [DataMember]
        public int PageSkipPerClient
        {
            get { return m_PageSkipPerClient; }
            set { SetValue(ref m_PageSkipPerClient, value, "PageSkipPerClient"); }
        }

        /// <summary>
        /// SortingBy and tcReporttype are free strings, and ReportType further down is a separate
        /// member, so the two report fields can hold different values.
        /// </summary>
        private string m_SortingBy;

        [DataMember]
        public string SortingBy
        {
            get { return m_SortingBy; }
            set { SetValue(ref m_SortingBy, value, "SortingBy"); }
        }

        private string m_tcReporttype;

        [DataMember]
        public string tcReporttype
        {
            get { return m_tcReporttype; }
            set { SetValue(ref m_tcReporttype, value, "tcReporttype"); }
        }

        private string m_Booktypecode;

        [DataMember]
        public string Booktypecode
        {
            get { return m_Booktypecode; }
            set { SetValue(ref m_Booktypecode, value, "Booktypecode"); }
        }

        /// <summary>
        /// EntireAccounts, like Onlymismatch, is an int rather than a bool, so any integer passes
        /// through, not only 0 and 1.
        /// </summary>
        private int m_EntireAccounts;

        [DataMember]
        public int EntireAccounts
        {
            get { return m_EntireAccounts; }
            set { SetValue(ref m_EntireAccounts, value, "EntireAccounts"); }
        }

        private string m_Exchangecode;

        [DataMember]
        public string Exchangecode
        {
            get { return m_Exchangecode; }
            set { SetValue(ref m_Exchangecode, value, "Exchangecode"); }
        }

        /// <summary>
        /// Reads 0 if the caller never sets it.
        /// </summary>
        private int m_NoOfCopies;

        [DataMember]
        public int NoOfCopies
        {
            get { return m_NoOfCopies; }
            set { SetValue(ref m_NoOfCopies, value, "NoOfCopies"); }
        }

        private int m_Startsettlement;

        [DataMember]
        public int Startsettlement
        {
            get { return m_Startsettlement; }
            set { SetValue(ref m_Startsettlement, value, "Startsettlement"); }
        }

        /// <summary>
        /// Like TransactionDate, reads DateTime.MinValue when left unset.
        /// </summary>
        private DateTime m_tdPoadate;

        [DataMember]
        public DateTime tdPoadate
        {
            get { return m_tdPoadate; }
            set { SetValue(ref m_tdPoadate, value, "tdPoadate"); }
        }

        private string m_Backend;

        [DataMember]
        public string Backend
        {
            get { return m_Backend; }
            set { SetValue(ref m_Backend, value, "Backend"); }
        }

        /// <summary>
        /// An integer carried with the criteria; nothing in this type ties it to anything else.
        /// </summary>
        private int m_Datasessionid;

        [DataMember]
        public int Datasessionid
        {
            get { return m_Datasessionid; }
            set { SetValue(ref m_Datasessionid, value, "Datasessionid"); }
        }

        /// <summary>
        /// The Exch-prefixed members mirror the general ones: ExchAngleSelection beside
        /// AngleSelection, ExchDematFilter beside DematFilter, ExchNodelivFilter beside
        /// NodelivFilter, ExchSaudaFilter beside SaudaFilter and ExchShrinoutFilter beside
        /// ShrinoutFilter, each set independently of its counterpart.
        /// </summary>
        private int m_ExchAngleSelection;

        [DataMember]
        public int ExchAngleSelection
        {
            get { return m_ExchAngleSelection; }
            set { SetValue(ref m_ExchAngleSelection, value, "ExchAngleSelection"); }
        }

        private string m_ExchDematFilter;

        [DataMember]
        public string ExchDematFilter
        {
            get { return m_ExchDematFilter; }
            set { SetValue(ref m_ExchDematFilter, value, "ExchDematFilter"); }
        }

        private string m_ExchNodelivFilter;

        [DataMember]
        public string ExchNodelivFilter
        {
            get { return m_ExchNodelivFilter; }
            set { SetValue(ref m_ExchNodelivFilter, value, "ExchNodelivFilter"); }
        }

        private string m_ExchSaudaFilter;

        [DataMember]
        public string ExchSaudaFilter
        {
            get { return m_ExchSaudaFilter; }
            set { SetValue(ref m_ExchSaudaFilter, value, "ExchSaudaFilter"); }
        }

        private string m_ExchShrinoutFilter;

        [DataMember]
        public string ExchShrinoutFilter
        {
            get { return m_ExchShrinoutFilter; }
            set { SetValue(ref m_ExchShrinoutFilter, value, "ExchShrinoutFilter"); }
        }

        /// <summary>
        /// Stored as text; no path check is made here.
        /// </summary>
        private string m_FileName;

        [DataMember]
        public string FileName
        {
            get { return m_FileName; }
            set { SetValue(ref m_FileName, value, "FileName"); }
        }

        private string m_FirmFilter;

        [DataMember]
        public string FirmFilter
        {
            get { return m_FirmFilter; }
            set { SetValue(ref m_FirmFilter, value, "FirmFilter"); }
        }

        /// <summary>
        /// Mainstring and Substring are independent strings; setting one leaves the other
        /// unchanged.
        /// </summary>
        private string m_Mainstring;

        [DataMember]
        public string Mainstring
        {
            get { return m_Mainstring; }
            set { SetValue(ref m_Mainstring, value, "Mainstring"); }
        }

        private int m_Onlymismatch;

        [DataMember]
        public int Onlymismatch
        {
            get { return m_Onlymismatch; }
            set { SetValue(ref m_Onlymismatch, value, "Onlymismatch"); }
        }

        /// <summary>
        /// Option and ShortageCriteria are free text with no allowed-value list here.
        /// </summary>
        private string m_Option;

        [DataMember]
        public string Option
        {
            get { return m_Option; }
            set { SetValue(ref m_Option, value, "Option"); }
        }

        private string m_ReportType;

        [DataMember]
        public string ReportType
        {
            get { return m_ReportType; }
            set { SetValue(ref m_ReportType, value, "ReportType"); }
        }

        private string m_ShortageCriteria;

        [DataMember]
        public string ShortageCriteria
        {
            get { return m_ShortageCriteria; }
            set { SetValue(ref m_ShortageCriteria, value, "ShortageCriteria"); }
        }

        private string m_Substring;

        [DataMember]
        public string Substring
        {
            get { return m_Substring; }
            set { SetValue(ref m_Substring, value, "Substring"); }
        }

        /// <summary>
        /// A string, not an enum, so any status text is accepted.
        /// </summary>
        private string m_cDeliveryStatus;

        [DataMember]
        public string cDeliveryStatus
        {
            get { return m_cDeliveryStatus; }
            set { SetValue(ref m_cDeliveryStatus, value, "cDeliveryStatus"); }
        }
    }
}

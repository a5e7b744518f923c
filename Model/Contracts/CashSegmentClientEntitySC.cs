/*
 * Holds a set of selection and output settings as a serializable contract. Each property keeps its
 * value in a private backing field and writes through the SetValue helper inherited from
 * ModelBase, passing its own name as a string. The DataMember attribute sits on each property, not
 * on its field, so the serializer reads through the getters and assigns through the setters.
 * SetValue therefore also runs for deserialized values. The class does not validate members or
 * link them to each other: dates, codes and counts are kept exactly as assigned.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// ModelBase is closed over this same class. The backing fields are the only state and have no
    /// DataMember, so only the property names reach the wire.
    /// </summary>
    [DataContract]
    public class CashSegmentClientEntitySC : ModelBase<CashSegmentClientEntitySC>
    {
        /// <summary>
        /// Every backing field is passed by ref to SetValue, so it must stay a field; a property
        /// cannot be passed by ref.
        /// </summary>
        private int m_AngleSelection;

        [DataMember]
        public int AngleSelection
        {
            get { return m_AngleSelection; }
            // The compiler does not check this name literal, and the same holds in every setter
            // below. Renaming a property without editing its string leaves SetValue receiving the
            // old name.
            set { SetValue(ref m_AngleSelection, value, "AngleSelection"); }
        }

        private string m_OOWNCODE;

        [DataMember]
        public string OOWNCODE
        {
            get { return m_OOWNCODE; }
            set { SetValue(ref m_OOWNCODE, value, "OOWNCODE"); }
        }

        private string m_ReportType;

        [DataMember]
        public string ReportType
        {
            get { return m_ReportType; }
            set { SetValue(ref m_ReportType, value, "ReportType"); }
        }

        /// <summary>
        /// DateTime is a value type, so an unset EndDate or StartDate holds DateTime.MinValue
        /// rather than null. No ordering between the two is enforced here.
        /// </summary>
        private DateTime m_EndDate;

        [DataMember]
        public DateTime EndDate
        {
            get { return m_EndDate; }
            set { SetValue(ref m_EndDate, value, "EndDate"); }
        }

        private DateTime m_StartDate;

        [DataMember]
        public DateTime StartDate
        {
            get { return m_StartDate; }
            set { SetValue(ref m_StartDate, value, "StartDate"); }
        }

        private string m_BrCode;

        [DataMember]
        public string BrCode
        {
            get { return m_BrCode; }
            set { SetValue(ref m_BrCode, value, "BrCode"); }
        }

        private string m_CTERMCODE;

        [DataMember]
        public string CTERMCODE
        {
            get { return m_CTERMCODE; }
            set { SetValue(ref m_CTERMCODE, value, "CTERMCODE"); }
        }

        private int m_EntireAccounts;

        [DataMember]
        public int EntireAccounts
        {
            get { return m_EntireAccounts; }
            set { SetValue(ref m_EntireAccounts, value, "EntireAccounts"); }
        }

        private string m_FileName;

        [DataMember]
        public string FileName
        {
            get { return m_FileName; }
            set { SetValue(ref m_FileName, value, "FileName"); }
        }

        private DateTime m_MktDate;

        [DataMember]
        public DateTime MktDate
        {
            get { return m_MktDate; }
            set { SetValue(ref m_MktDate, value, "MktDate"); }
        }

        private int m_ProductCode;

        [DataMember]
        public int ProductCode
        {
            get { return m_ProductCode; }
            set { SetValue(ref m_ProductCode, value, "ProductCode"); }
        }
    

        /// <summary>
        /// ClientAngleSelection has its own backing field, separate from AngleSelection; setting
        /// one never changes the other.
        /// </summary>
        private int m_ClientAngleSelection;

        [DataMember]
        public int ClientAngleSelection
        {
            get { return m_ClientAngleSelection; }
            set { SetValue(ref m_ClientAngleSelection, value, "ClientAngleSelection"); }
        }

        private string m_OptionType;

        [DataMember]
        public string OptionType
        {
            get { return m_OptionType; }
            set { SetValue(ref m_OptionType, value, "OptionType"); }
        }

        /// <summary>
        /// DataMember gives no Name, so the wire name is the property name as written, lower-case
        /// tc included. Renaming the property renames the serialized member.
        /// </summary>
        private string m_tcFileName;

        [DataMember]
        public string tcFileName
        {
            get { return m_tcFileName; }
            set { SetValue(ref m_tcFileName, value, "tcFileName"); }
        }

        private string m_SelectedExchange;

        [DataMember]
        public string SelectedExchange
        {
            get { return m_SelectedExchange; }
            set { SetValue(ref m_SelectedExchange, value, "SelectedExchange"); }
        }

        private string m_SelectedBookType;

        [DataMember]
        public string SelectedBookType
        {
            get { return m_SelectedBookType; }
            set { SetValue(ref m_SelectedBookType, value, "SelectedBookType"); }
        }

        private string m_SelectedSettlement;

        [DataMember]
        public string SelectedSettlement
        {
            get { return m_SelectedSettlement; }
            set { SetValue(ref m_SelectedSettlement, value, "SelectedSettlement"); }
        }

        /// <summary>
        /// PageSkipPerClient and NoOfCopies are plain ints with no range check, so zero or negative
        /// values are stored and serialized unchanged.
        /// </summary>
        private int m_PageSkipPerClient;

        [DataMember]
        public int PageSkipPerClient
        {
            get { return m_PageSkipPerClient; }
            set { SetValue(ref m_PageSkipPerClient, value, "PageSkipPerClient"); }
        }

        private int m_NoOfCopies;

        [DataMember]
        public int NoOfCopies
        {
            get { return m_NoOfCopies; }
            set { SetValue(ref m_NoOfCopies, value, "NoOfCopies"); }
        }

        private string m_FIBSACCT;

        [DataMember]
        public string FIBSACCT
        {
            get { return m_FIBSACCT; }
            set { SetValue(ref m_FIBSACCT, value, "FIBSACCT"); }
        }

        private string m_ClientFilter;

        [DataMember]
        public string ClientFilter
        {
            get { return m_ClientFilter; }
            set { SetValue(ref m_ClientFilter, value, "ClientFilter"); }
        }

        private string m_EntirePDFFileName;

        [DataMember]
        public string EntirePDFFileName
        {
            get { return m_EntirePDFFileName; }
            set { SetValue(ref m_EntirePDFFileName, value, "EntirePDFFileName"); }
        }
    }
}

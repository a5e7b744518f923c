/*
 * Groups the criteria for a client span margin selection as a data contract derived from
 * ModelBase<ClientSpanMarginCriteria>. Each property keeps a private backing field. Its setter
 * passes that field by reference, the new value and the property's name as a string literal to the
 * inherited SetValue. DataContractSerializer uses property setters for DataMember properties, so
 * assignments made while deserializing also go through SetValue. The members cover client code and
 * name bounds, two dates, several int selections, a copy count, a file name and a report type.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientSpanMarginCriteria : ModelBase<ClientSpanMarginCriteria>
    {
        /// <summary>
        /// The backing fields are written only through SetValue. Assigning an m_ field directly
        /// from inside the class skips SetValue for that property.
        /// </summary>
        private string m_OOWNCODE;

        [DataMember]
        public string OOWNCODE
        {
            get { return m_OOWNCODE; }
            // The name is a literal rather than nameof, so the compiler does not check it. If a
            // property is renamed without its literal, SetValue keeps receiving the old name.
            set { SetValue(ref m_OOWNCODE, value, "OOWNCODE"); }
        }

        private string m_FIBSACCT;

        [DataMember]
        public string FIBSACCT
        {
            get { return m_FIBSACCT; }
            set { SetValue(ref m_FIBSACCT, value, "FIBSACCT"); }
        }

        private DateTime m_TransactionDate;

        [DataMember]
        public DateTime TransactionDate
        {
            get { return m_TransactionDate; }
            set { SetValue(ref m_TransactionDate, value, "TransactionDate"); }
        }

        /// <summary>
        /// m__OOWNCODE, with two underscores, backs _OOWNCODE and is a separate field from
        /// m_OOWNCODE. OOWNCODE and _OOWNCODE therefore hold independent values.
        /// </summary>
        private string m__OOWNCODE;

        [DataMember]
        public string _OOWNCODE
        {
            get { return m__OOWNCODE; }
            set { SetValue(ref m__OOWNCODE, value, "_OOWNCODE"); }
        }

        private int m_ClientAngleSelection;

        [DataMember]
        public int ClientAngleSelection
        {
            get { return m_ClientAngleSelection; }
            set { SetValue(ref m_ClientAngleSelection, value, "ClientAngleSelection"); }
        }

        /// <summary>
        /// PageSkipPerClient, AngleSelection, ClientAngleSelection and EntireAccounts are plain
        /// ints. No setter limits them, so any int value is stored as given.
        /// </summary>
        private int m_PageSkipPerClient;

        [DataMember]
        public int PageSkipPerClient
        {
            get { return m_PageSkipPerClient; }
            set { SetValue(ref m_PageSkipPerClient, value, "PageSkipPerClient"); }
        }

        private FormTypeName m_FormType;

        [DataMember]
        public FormTypeName FormType
        {
            get { return m_FormType; }
            set { SetValue(ref m_FormType, value, "FormType"); }
        }

        private int m_AngleSelection;

        [DataMember]
        public int AngleSelection
        {
            get { return m_AngleSelection; }
            set { SetValue(ref m_AngleSelection, value, "AngleSelection"); }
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

        private string m_ReportType;

        [DataMember]
        public string ReportType
        {
            get { return m_ReportType; }
            set { SetValue(ref m_ReportType, value, "ReportType"); }
        }

        private string m_ClientListFilter;

        [DataMember]
        public string ClientListFilter
        {
            get { return m_ClientListFilter; }
            set { SetValue(ref m_ClientListFilter, value, "ClientListFilter"); }
        }

        /// <summary>
        /// FinDate and TransactionDate are non-nullable, so an unset date reads as
        /// DateTime.MinValue.
        /// </summary>
        private DateTime m_FinDate;

        [DataMember]
        public DateTime FinDate
        {
            get { return m_FinDate; }
            set { SetValue(ref m_FinDate, value, "FinDate"); }
        }

        /// <summary>
        /// NoOfCopies has no bound here. Zero or a negative count is stored unchanged.
        /// </summary>
        private int m_NoOfCopies;

        [DataMember]
        public int NoOfCopies
        {
            get { return m_NoOfCopies; }
            set { SetValue(ref m_NoOfCopies, value, "NoOfCopies"); }
        }

        /// <summary>
        /// The start and end client code and name members are set independently. Nothing here
        /// checks that the start code sorts before the end code or that a name belongs to its code.
        /// </summary>
        private string m_tcEndclientcode;

        [DataMember]
        public string tcEndclientcode
        {
            get { return m_tcEndclientcode; }
            set { SetValue(ref m_tcEndclientcode, value, "tcEndclientcode"); }
        }

        private string m_tcEndclientname;

        [DataMember]
        public string tcEndclientname
        {
            get { return m_tcEndclientname; }
            set { SetValue(ref m_tcEndclientname, value, "tcEndclientname"); }
        }

        private string m_tcStartclientcode;

        [DataMember]
        public string tcStartclientcode
        {
            get { return m_tcStartclientcode; }
            set { SetValue(ref m_tcStartclientcode, value, "tcStartclientcode"); }
        }

        private string m_tcStartclientname;

        [DataMember]
        public string tcStartclientname
        {
            get { return m_tcStartclientname; }
            set { SetValue(ref m_tcStartclientname, value, "tcStartclientname"); }
        }
    }
}

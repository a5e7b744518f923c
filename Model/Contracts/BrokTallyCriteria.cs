/*
 * Holds tally report criteria as properties that each keep a private backing field. Every setter
 * passes that field by reference, the new value and the property's name to SetValue inherited from
 * ModelBase<BrokTallyCriteria>, and every getter returns the field unchanged. All fourteen
 * properties are data members, so the full set serializes.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BrokTallyCriteria : ModelBase<BrokTallyCriteria>
    {
        /// <summary>
        /// Fields are changed only through SetValue in their setters; assigning one directly inside
        /// the class would bypass that call.
        /// </summary>
        private string m_LedgerFilter;

        [DataMember]
        public string LedgerFilter
        {
            get { return m_LedgerFilter; }
            // The third argument is the property's name as a literal, so renaming the property
            // needs this string updated to keep the two matching.
            set { SetValue(ref m_LedgerFilter, value, "LedgerFilter"); }
        }

        /// <summary>
        /// DateTime is a value type, so TransactionDate, DoDate and InterSetDate start as
        /// DateTime.MinValue until assigned.
        /// </summary>
        private DateTime m_TransactionDate;

        [DataMember]
        public DateTime TransactionDate
        {
            get { return m_TransactionDate; }
            set { SetValue(ref m_TransactionDate, value, "TransactionDate"); }
        }

        private string m_BillFilter;

        [DataMember]
        public string BillFilter
        {
            get { return m_BillFilter; }
            set { SetValue(ref m_BillFilter, value, "BillFilter"); }
        }

        private string m_BranchFilter;

        [DataMember]
        public string BranchFilter
        {
            get { return m_BranchFilter; }
            set { SetValue(ref m_BranchFilter, value, "BranchFilter"); }
        }

        /// <summary>
        /// EntireBranch defaults to false, and this class does not link it to BranchFilter.
        /// </summary>
        private bool m_EntireBranch;

        [DataMember]
        public bool EntireBranch
        {
            get { return m_EntireBranch; }
            set { SetValue(ref m_EntireBranch, value, "EntireBranch"); }
        }

        private string m_tcCashfilter;

        [DataMember]
        public string tcCashfilter
        {
            get { return m_tcCashfilter; }
            set { SetValue(ref m_tcCashfilter, value, "tcCashfilter"); }
        }

        private string m_tcFofilter;

        [DataMember]
        public string tcFofilter
        {
            get { return m_tcFofilter; }
            set { SetValue(ref m_tcFofilter, value, "tcFofilter"); }
        }

        private DateTime m_DoDate;

        [DataMember]
        public DateTime DoDate
        {
            get { return m_DoDate; }
            set { SetValue(ref m_DoDate, value, "DoDate"); }
        }

        private DateTime m_InterSetDate;

        [DataMember]
        public DateTime InterSetDate
        {
            get { return m_InterSetDate; }
            set { SetValue(ref m_InterSetDate, value, "InterSetDate"); }
        }

        /// <summary>
        /// tnAngleselection and tnIncludecustodian are ints, so values other than 0 and 1 are
        /// stored as given.
        /// </summary>
        private int m_tnAngleselection;

        [DataMember]
        public int tnAngleselection
        {
            get { return m_tnAngleselection; }
            set { SetValue(ref m_tnAngleselection, value, "tnAngleselection"); }
        }

        private int m_tnIncludecustodian;

        [DataMember]
        public int tnIncludecustodian
        {
            get { return m_tnIncludecustodian; }
            set { SetValue(ref m_tnIncludecustodian, value, "tnIncludecustodian"); }
        }

        private string m_FileName;

        [DataMember]
        public string FileName
        {
            get { return m_FileName; }
            set { SetValue(ref m_FileName, value, "FileName"); }
        }

        /// <summary>
        /// NoOfCopies is a short: it starts at 0 and cannot hold more than 32767.
        /// </summary>
        private short m_NoOfCopies;

        [DataMember]
        public short NoOfCopies
        {
            get { return m_NoOfCopies; }
            set { SetValue(ref m_NoOfCopies, value, "NoOfCopies"); }
        }

        private string m_ReportType;

        [DataMember]
        public string ReportType
        {
            get { return m_ReportType; }
            set { SetValue(ref m_ReportType, value, "ReportType"); }
        }
    }
}

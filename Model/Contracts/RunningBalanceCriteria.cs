/*
 * Holds the option set for one request as a serializable contract derived from ModelBase,
 * combining whole-number options, text codes and two dates. Every property keeps its value in a
 * private field and assigns it only through the inherited SetValue. Each call passes that field by
 * reference with the property's own name, so any code that sets a property goes through SetValue,
 * deserialization included. Only the properties are data members; the m_ fields are not serialized
 * themselves.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class RunningBalanceCriteria : ModelBase<RunningBalanceCriteria>
    {
        /// <summary>
        /// Backing fields hold their default values (0, null or DateTime.MinValue) until a setter
        /// runs.
        /// </summary>
        private int m_AngleSelection;

        [DataMember]
        public int AngleSelection
        {
            get { return m_AngleSelection; }
            // Keep each name literal matched to its property. It is a plain string, so a rename
            // leaves it stale without any compiler error.
            set { SetValue(ref m_AngleSelection, value, "AngleSelection"); }
        }

        private string m_OOWNCODE;

        [DataMember]
        public string OOWNCODE
        {
            get { return m_OOWNCODE; }
            set { SetValue(ref m_OOWNCODE, value, "OOWNCODE"); }
        }

        /// <summary>
        /// tnMarkettype and tnUsePaymentStop keep the tn prefix in their wire names, unlike the
        /// other int options.
        /// </summary>
        private int m_tnMarkettype;

        [DataMember]
        public int tnMarkettype
        {
            get { return m_tnMarkettype; }
            set { SetValue(ref m_tnMarkettype, value, "tnMarkettype"); }
        }

        private int m_CreditInterest;

        [DataMember]
        public int CreditInterest
        {
            get { return m_CreditInterest; }
            set { SetValue(ref m_CreditInterest, value, "CreditInterest"); }
        }

        private int m_Excludefo;

        [DataMember]
        public int Excludefo
        {
            get { return m_Excludefo; }
            set { SetValue(ref m_Excludefo, value, "Excludefo"); }
        }

        private int m_Includemargin;

        [DataMember]
        public int Includemargin
        {
            get { return m_Includemargin; }
            set { SetValue(ref m_Includemargin, value, "Includemargin"); }
        }

        /// <summary>
        /// Intstartdate and Intenddate are independent non-nullable DateTime values. Nothing here
        /// orders them, so an unset pair reads as DateTime.MinValue for both.
        /// </summary>
        private DateTime m_Intenddate;

        [DataMember]
        public DateTime Intenddate
        {
            get { return m_Intenddate; }
            set { SetValue(ref m_Intenddate, value, "Intenddate"); }
        }

        private DateTime m_Intstartdate;

        [DataMember]
        public DateTime Intstartdate
        {
            get { return m_Intstartdate; }
            set { SetValue(ref m_Intstartdate, value, "Intstartdate"); }
        }

        private int m_Productwise;

        [DataMember]
        public int Productwise
        {
            get { return m_Productwise; }
            set { SetValue(ref m_Productwise, value, "Productwise"); }
        }

        private string m_SortingBy;

        [DataMember]
        public string SortingBy
        {
            get { return m_SortingBy; }
            set { SetValue(ref m_SortingBy, value, "SortingBy"); }
        }

        private int m_PageSkipPerClient;

        [DataMember]
        public int PageSkipPerClient
        {
            get { return m_PageSkipPerClient; }
            set { SetValue(ref m_PageSkipPerClient, value, "PageSkipPerClient"); }
        }

        private string m_SelectionCriteria;

        [DataMember]
        public string SelectionCriteria
        {
            get { return m_SelectionCriteria; }
            set { SetValue(ref m_SelectionCriteria, value, "SelectionCriteria"); }
        }

        /// <summary>
        /// Chargeabove is an int here, so it cannot hold a fractional amount, unlike the double
        /// member of the same name in RelRiskFactParam.
        /// </summary>
        private int m_Chargeabove;

        [DataMember]
        public int Chargeabove
        {
            get { return m_Chargeabove; }
            set { SetValue(ref m_Chargeabove, value, "Chargeabove"); }
        }

        private int m_EntireAccounts;

        [DataMember]
        public int EntireAccounts
        {
            get { return m_EntireAccounts; }
            set { SetValue(ref m_EntireAccounts, value, "EntireAccounts"); }
        }

        private string m_Exchange;

        [DataMember]
        public string Exchange
        {
            get { return m_Exchange; }
            set { SetValue(ref m_Exchange, value, "Exchange"); }
        }

        private int m_Setoff;

        [DataMember]
        public int Setoff
        {
            get { return m_Setoff; }
            set { SetValue(ref m_Setoff, value, "Setoff"); }
        }

        private int m_ClearBalance;

        [DataMember]
        public int ClearBalance
        {
            get { return m_ClearBalance; }
            set { SetValue(ref m_ClearBalance, value, "ClearBalance"); }
        }

        private string m_FileName;

        [DataMember]
        public string FileName
        {
            get { return m_FileName; }
            set { SetValue(ref m_FileName, value, "FileName"); }
        }

        private int m_Ignoremutualfund;

        [DataMember]
        public int Ignoremutualfund
        {
            get { return m_Ignoremutualfund; }
            set { SetValue(ref m_Ignoremutualfund, value, "Ignoremutualfund"); }
        }

        /// <summary>
        /// This type checks no bound on the copy count, so zero or negative values reach SetValue
        /// as given.
        /// </summary>
        private int m_NoOfCopies;

        [DataMember]
        public int NoOfCopies
        {
            get { return m_NoOfCopies; }
            set { SetValue(ref m_NoOfCopies, value, "NoOfCopies"); }
        }

        private int m_Receiptonrealized;

        [DataMember]
        public int Receiptonrealized
        {
            get { return m_Receiptonrealized; }
            set { SetValue(ref m_Receiptonrealized, value, "Receiptonrealized"); }
        }

        /// <summary>
        /// ReportType, SelectionCriteria, Exchange, OOWNCODE and FileName are free text and arrive
        /// as null when omitted.
        /// </summary>
        private string m_ReportType;

        [DataMember]
        public string ReportType
        {
            get { return m_ReportType; }
            set { SetValue(ref m_ReportType, value, "ReportType"); }
        }

        /// <summary>
        /// _SortingBy and SortingBy are separate members with separate backing fields (m__SortingBy
        /// and m_SortingBy) and separate wire names. Setting one never changes the other.
        /// </summary>
        private string m__SortingBy;

        [DataMember]
        public string _SortingBy
        {
            get { return m__SortingBy; }
            set { SetValue(ref m__SortingBy, value, "_SortingBy"); }
        }

        private int m_tnUsePaymentStop;

        [DataMember]
        public int tnUsePaymentStop
        {
            get { return m_tnUsePaymentStop; }
            set { SetValue(ref m_tnUsePaymentStop, value, "tnUsePaymentStop"); }
        }
    }
}

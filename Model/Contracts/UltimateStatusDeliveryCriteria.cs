/*
 * Carries one set of selection values across data contract serialization. Unlike the plain
 * contracts beside it, it derives from ModelBase<UltimateStatusDeliveryCriteria> and keeps each
 * value in a private m_ field behind a property. Each setter calls SetValue with the field by
 * reference, the new value and the property's name as a string. Because the serializer reads and
 * writes through the marked properties, a deserialized object also has its values set through
 * SetValue, one property at a time. Elements missing from the input are skipped, so those fields
 * keep their type defaults.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// No Name or Order is set on any member, so the serializer writes the base class's members
    /// first and then these in ordinal name order, not declared order. OOWNCODE, declared first, is
    /// written after FormType and IsDashBoad, and renaming a property changes its element name on
    /// the wire.
    /// </summary>
    [DataContract]
    public class UltimateStatusDeliveryCriteria : ModelBase<UltimateStatusDeliveryCriteria>
    {
        /// <summary>
        /// Each m_ field is assigned only through SetValue in its setter; assigning an m_ field
        /// directly bypasses whatever SetValue does for that property.
        /// </summary>
        private string m_OOWNCODE;

        [DataMember]
        public string OOWNCODE
        {
            get { return m_OOWNCODE; }
            // The third argument repeats the property's own name as a literal, and each setter
            // here follows that pattern, so a rename has to change the string by hand as well.
            set { SetValue(ref m_OOWNCODE, value, "OOWNCODE"); }
        }

        /// <summary>
        /// AngleSelection and ClientAngleSelection are separate ints, and each is 0 when it is
        /// never set or is absent from the input.
        /// </summary>
        private int m_AngleSelection;

        [DataMember]
        public int AngleSelection
        {
            get { return m_AngleSelection; }
            set { SetValue(ref m_AngleSelection, value, "AngleSelection"); }
        }

        private string m_BrCode;

        [DataMember]
        public string BrCode
        {
            get { return m_BrCode; }
            set { SetValue(ref m_BrCode, value, "BrCode"); }
        }

        private string m_ProductCode;

        [DataMember]
        public string ProductCode
        {
            get { return m_ProductCode; }
            set { SetValue(ref m_ProductCode, value, "ProductCode"); }
        }

        /// <summary>
        /// FormTypeName must itself be serializable under data contract rules for this class to
        /// round-trip.
        /// </summary>
        private FormTypeName m_FormType;

        [DataMember]
        public FormTypeName FormType
        {
            get { return m_FormType; }
            set { SetValue(ref m_FormType, value, "FormType"); }
        }

        private int m_ClientAngleSelection;

        [DataMember]
        public int ClientAngleSelection
        {
            get { return m_ClientAngleSelection; }
            set { SetValue(ref m_ClientAngleSelection, value, "ClientAngleSelection"); }
        }

        private int m_EntireAccounts;

        [DataMember]
        public int EntireAccounts
        {
            get { return m_EntireAccounts; }
            set { SetValue(ref m_EntireAccounts, value, "EntireAccounts"); }
        }

        /// <summary>
        /// POADate is a non-nullable DateTime, so an unset or absent value is DateTime.MinValue
        /// rather than null.
        /// </summary>
        private DateTime m_POADate;

        [DataMember]
        public DateTime POADate
        {
            get { return m_POADate; }
            set { SetValue(ref m_POADate, value, "POADate"); }
        }

        private string m_FirmNumber;

        [DataMember]
        public string FirmNumber
        {
            get { return m_FirmNumber; }
            set { SetValue(ref m_FirmNumber, value, "FirmNumber"); }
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

        /// <summary>
        /// Onlymismatch, OpCriteria, CurrentFirm and EntireAccounts are ints, not bools, so any
        /// whole number is accepted, and these setters add no range check of their own.
        /// </summary>
        private int m_Onlymismatch;

        [DataMember]
        public int Onlymismatch
        {
            get { return m_Onlymismatch; }
            set { SetValue(ref m_Onlymismatch, value, "Onlymismatch"); }
        }

        private int m_OpCriteria;

        [DataMember]
        public int OpCriteria
        {
            get { return m_OpCriteria; }
            set { SetValue(ref m_OpCriteria, value, "OpCriteria"); }
        }

        private string m_ScripFilter;

        [DataMember]
        public string ScripFilter
        {
            get { return m_ScripFilter; }
            set { SetValue(ref m_ScripFilter, value, "ScripFilter"); }
        }

        private int m_CurrentFirm;

        [DataMember]
        public int CurrentFirm
        {
            get { return m_CurrentFirm; }
            set { SetValue(ref m_CurrentFirm, value, "CurrentFirm"); }
        }

        /// <summary>
        /// PageSkipPerClient and NoOfCopies are plain ints; 0 is what a receiver sees when the
        /// sender leaves them out.
        /// </summary>
        private int m_PageSkipPerClient;

        [DataMember]
        public int PageSkipPerClient
        {
            get { return m_PageSkipPerClient; }
            set { SetValue(ref m_PageSkipPerClient, value, "PageSkipPerClient"); }
        }

        private string m_FileName;

        [DataMember]
        public string FileName
        {
            get { return m_FileName; }
            set { SetValue(ref m_FileName, value, "FileName"); }
        }

        /// <summary>
        /// The element name is exactly IsDashBoad, and member matching is case-sensitive, so input
        /// that spells it any other way leaves the flag false.
        /// </summary>
        private bool m_IsDashBoad;

        [DataMember]
        public bool IsDashBoad
        {
            get { return m_IsDashBoad; }
            set { SetValue(ref m_IsDashBoad, value, "IsDashBoad"); }
        }

        private int m_NoOfCopies;

        [DataMember]
        public int NoOfCopies
        {
            get { return m_NoOfCopies; }
            set { SetValue(ref m_NoOfCopies, value, "NoOfCopies"); }
        }

        /// <summary>
        /// ReportType and SortingBy are free text; nothing in this class restricts them to a fixed
        /// set of values.
        /// </summary>
        private string m_ReportType;

        [DataMember]
        public string ReportType
        {
            get { return m_ReportType; }
            set { SetValue(ref m_ReportType, value, "ReportType"); }
        }

        private string m_SortingBy;

        [DataMember]
        public string SortingBy
        {
            get { return m_SortingBy; }
            set { SetValue(ref m_SortingBy, value, "SortingBy"); }
        }
    }
}

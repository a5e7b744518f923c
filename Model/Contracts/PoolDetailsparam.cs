/*
 * Collects filter strings, integer and short members, a date range and output settings for a pool
 * details request into one serializable object. Each property stores into its own private field by
 * calling the inherited SetValue with the field by reference, the new value and the property name
 * as text. Only the properties carry DataMember, so the serializer reads them through their
 * getters and, when deserializing, assigns them through their setters, which means SetValue runs
 * once for each member present in the message.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PoolDetailsparam : ModelBase<PoolDetailsparam>
    {
        /// <summary>
        /// Backing fields are not serialized themselves; renaming one changes nothing on the wire,
        /// whereas renaming the property changes its element name.
        /// </summary>
        private string m_cClientfilter;

        [DataMember]
        public string cClientfilter
        {
            get { return m_cClientfilter; }
            // The third argument repeats the property name as a literal; a rename has to update it
            // by hand, since nothing ties the string to the identifier.
            set { SetValue(ref m_cClientfilter, value, "cClientfilter"); }
        }

        private string m_cRegionfilter;

        [DataMember]
        public string cRegionfilter
        {
            get { return m_cRegionfilter; }
            set { SetValue(ref m_cRegionfilter, value, "cRegionfilter"); }
        }

        private string m_cScripfilter;

        [DataMember]
        public string cScripfilter
        {
            get { return m_cScripfilter; }
            set { SetValue(ref m_cScripfilter, value, "cScripfilter"); }
        }

        private string m_cZonefilter;

        [DataMember]
        public string cZonefilter
        {
            get { return m_cZonefilter; }
            set { SetValue(ref m_cZonefilter, value, "cZonefilter"); }
        }

        /// <summary>
        /// Plain int with no range check; a value missing from the message never reaches the setter
        /// and leaves the field at 0.
        /// </summary>
        private int m_nEntirebranch;

        [DataMember]
        public int nEntirebranch
        {
            get { return m_nEntirebranch; }
            set { SetValue(ref m_nEntirebranch, value, "nEntirebranch"); }
        }

        private int m_nEntireexchange;

        [DataMember]
        public int nEntireexchange
        {
            get { return m_nEntireexchange; }
            set { SetValue(ref m_nEntireexchange, value, "nEntireexchange"); }
        }

        private int m_nEntireregion;

        [DataMember]
        public int nEntireregion
        {
            get { return m_nEntireregion; }
            set { SetValue(ref m_nEntireregion, value, "nEntireregion"); }
        }

        private int m_nEntirezone;

        [DataMember]
        public int nEntirezone
        {
            get { return m_nEntirezone; }
            set { SetValue(ref m_nEntirezone, value, "nEntirezone"); }
        }

        /// <summary>
        /// DateTime is a value type, so an unset Enddate reads as DateTime.MinValue rather than
        /// null, and nothing here checks that it falls on or after Startdate.
        /// </summary>
        private DateTime m_Enddate;

        [DataMember]
        public DateTime Enddate
        {
            get { return m_Enddate; }
            set { SetValue(ref m_Enddate, value, "Enddate"); }
        }

        private DateTime m_Startdate;

        [DataMember]
        public DateTime Startdate
        {
            get { return m_Startdate; }
            set { SetValue(ref m_Startdate, value, "Startdate"); }
        }

        private string m_cBranchfilter;

        [DataMember]
        public string cBranchfilter
        {
            get { return m_cBranchfilter; }
            set { SetValue(ref m_cBranchfilter, value, "cBranchfilter"); }
        }

        private string m_cDepository;

        [DataMember]
        public string cDepository
        {
            get { return m_cDepository; }
            set { SetValue(ref m_cDepository, value, "cDepository"); }
        }

        private string m_cExchangecode;

        [DataMember]
        public string cExchangecode
        {
            get { return m_cExchangecode; }
            set { SetValue(ref m_cExchangecode, value, "cExchangecode"); }
        }

        private string m_cTransactiontype;

        [DataMember]
        public string cTransactiontype
        {
            get { return m_cTransactiontype; }
            set { SetValue(ref m_cTransactiontype, value, "cTransactiontype"); }
        }

        /// <summary>
        /// Declared short rather than int, so only values from -32768 to 32767 fit.
        /// </summary>
        private short m_nIncludedirectpayout;

        [DataMember]
        public short nIncludedirectpayout
        {
            get { return m_nIncludedirectpayout; }
            set { SetValue(ref m_nIncludedirectpayout, value, "nIncludedirectpayout"); }
        }

        private string m_FileName;

        [DataMember]
        public string FileName
        {
            get { return m_FileName; }
            set { SetValue(ref m_FileName, value, "FileName"); }
        }

        /// <summary>
        /// No lower bound is enforced; zero or negative values pass through unchanged.
        /// </summary>
        private int m_NoofCopies;

        [DataMember]
        public int NoofCopies
        {
            get { return m_NoofCopies; }
            set { SetValue(ref m_NoofCopies, value, "NoofCopies"); }
        }

        private string m_OutputType;

        [DataMember]
        public string OutputType
        {
            get { return m_OutputType; }
            set { SetValue(ref m_OutputType, value, "OutputType"); }
        }
    }
}

/*
 * Bindable parameter object of fourteen properties, each backed by a private m_ field and assigned
 * through SetValue inherited from ModelBase<modSMSDetailReportparam>. It carries a single code,
 * cMSgCode, and a list of codes, CountMSgCode, side by side with int selectors and string members.
 * Nothing here keeps the single code and the list consistent with each other.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modSMSDetailReportparam : ModelBase<modSMSDetailReportparam>
    {
        /// <summary>
        /// The nEntire* members are ints, so each is 0 when a caller leaves it unset.
        /// </summary>
        private int m_nEntireBranch;

        [DataMember]
        public int nEntireBranch
        {
            get { return m_nEntireBranch; }
            set { SetValue(ref m_nEntireBranch, value, "nEntireBranch"); }
        }

        /// <summary>
        /// CountMSgCode is null until a list is assigned, so readers must check for null before
        /// enumerating it.
        /// </summary>
        private List<string> m_CountMSgCode;

        [DataMember]
        public List<string> CountMSgCode
        {
            get { return m_CountMSgCode; }
            set { SetValue(ref m_CountMSgCode, value, "CountMSgCode"); }
        }

        private int m_nEntireClient;

        [DataMember]
        public int nEntireClient
        {
            get { return m_nEntireClient; }
            set { SetValue(ref m_nEntireClient, value, "nEntireClient"); }
        }

        private int m_nEntireFirm;

        [DataMember]
        public int nEntireFirm
        {
            get { return m_nEntireFirm; }
            set { SetValue(ref m_nEntireFirm, value, "nEntireFirm"); }
        }

        private int m_nEntireMsg;

        [DataMember]
        public int nEntireMsg
        {
            get { return m_nEntireMsg; }
            set { SetValue(ref m_nEntireMsg, value, "nEntireMsg"); }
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
        /// FromDate and ToDate are non-nullable and default to DateTime.MinValue. No ordering
        /// between them is enforced here.
        /// </summary>
        private DateTime m_FromDate;

        [DataMember]
        public DateTime FromDate
        {
            get { return m_FromDate; }
            set { SetValue(ref m_FromDate, value, "FromDate"); }
        }

        private DateTime m_ToDate;

        [DataMember]
        public DateTime ToDate
        {
            get { return m_ToDate; }
            set { SetValue(ref m_ToDate, value, "ToDate"); }
        }

        private string m_cFirm;

        [DataMember]
        public string cFirm
        {
            get { return m_cFirm; }
            set { SetValue(ref m_cFirm, value, "cFirm"); }
        }

        private string m_cMSgCode;

        [DataMember]
        public string cMSgCode
        {
            get { return m_cMSgCode; }
            // The name literal passed to SetValue matches the property's own name, including its
            // mixed case; keep them in step if the property is renamed.
            set { SetValue(ref m_cMSgCode, value, "cMSgCode"); }
        }

        /// <summary>
        /// OptOption is a plain int rather than an enum, so any integer is accepted, and 0 is the
        /// unset value.
        /// </summary>
        private int m_OptOption;

        [DataMember]
        public int OptOption
        {
            get { return m_OptOption; }
            set { SetValue(ref m_OptOption, value, "OptOption"); }
        }

        private string m_cFileName;

        [DataMember]
        public string cFileName
        {
            get { return m_cFileName; }
            set { SetValue(ref m_cFileName, value, "cFileName"); }
        }

        private string m_cZone;

        [DataMember]
        public string cZone
        {
            get { return m_cZone; }
            set { SetValue(ref m_cZone, value, "cZone"); }
        }
    }
}

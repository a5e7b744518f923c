/*
 * Holds job and mail settings as a data contract built on ModelBase. Each property keeps its value
 * in a private backing field and routes every assignment through SetValue, passing the field by
 * ref along with the property name as a string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class MailClientParameter : ModelBase<MailClientParameter>
    {
        /// <summary>
        /// The backing fields carry no DataMember attribute, so the serializer reads and writes
        /// only the public properties.
        /// </summary>
        private int m_FinancialYear;

        [DataMember]
        public int FinancialYear
        {
            get { return m_FinancialYear; }
            // The name literal matches the property name here and in every other setter; keep it
            // in step when renaming a property.
            set { SetValue(ref m_FinancialYear, value, "FinancialYear"); }
        }

        private string m_FirmName;

        [DataMember]
        public string FirmName
        {
            get { return m_FirmName; }
            set { SetValue(ref m_FirmName, value, "FirmName"); }
        }

        private string m_UserAction;

        [DataMember]
        public string UserAction
        {
            get { return m_UserAction; }
            set { SetValue(ref m_UserAction, value, "UserAction"); }
        }

        /// <summary>
        /// jobType starts lower-case, unlike its siblings; its serialized name follows exactly, so
        /// that casing is part of the contract.
        /// </summary>
        private JobType m_jobType;

        [DataMember]
        public JobType jobType
        {
            get { return m_jobType; }
            set { SetValue(ref m_jobType, value, "jobType"); }
        }

        private string m_JobName;

        [DataMember]
        public string JobName
        {
            get { return m_JobName; }
            set { SetValue(ref m_JobName, value, "JobName"); }
        }

        /// <summary>
        /// The start time is kept as a string rather than a DateTime, so no format is enforced.
        /// </summary>
        private string m_JobStartTime;

        [DataMember]
        public string JobStartTime
        {
            get { return m_JobStartTime; }
            set { SetValue(ref m_JobStartTime, value, "JobStartTime"); }
        }

        private string m_MailURL;

        [DataMember]
        public string MailURL
        {
            get { return m_MailURL; }
            set { SetValue(ref m_MailURL, value, "MailURL"); }
        }

        private string m_TempUrl;

        [DataMember]
        public string TempUrl
        {
            get { return m_TempUrl; }
            set { SetValue(ref m_TempUrl, value, "TempUrl"); }
        }

        /// <summary>
        /// A plain DateTime that holds DateTime.MinValue until it is set.
        /// </summary>
        private DateTime m_TransReportDate;

        [DataMember]
        public DateTime TransReportDate
        {
            get { return m_TransReportDate; }
            set { SetValue(ref m_TransReportDate, value, "TransReportDate"); }
        }
    }
}

/*
 * Holds one report's mail body, code, name, status and row bookkeeping in a serializable contract
 * derived from ModelBase. Every property stores its value in a private field through the inherited
 * SetValue. Each call passes the field by reference together with the property's own name as a
 * string literal.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ReportDetailsEmailSend : ModelBase<ReportDetailsEmailSend>
    {
        /// <summary>
        /// The backing fields carry no DataMember attribute, so only the properties are serialized.
        /// Deserializing sets the properties and so also goes through SetValue.
        /// </summary>
        private string m_cReportBody;

        [DataMember]
        public string cReportBody
        {
            get { return m_cReportBody; }
            // Keep each name literal equal to its property name when renaming, because the
            // compiler does not check the string.
            set { SetValue(ref m_cReportBody, value, "cReportBody"); }
        }

        private string m_cReportCode;

        [DataMember]
        public string cReportCode
        {
            get { return m_cReportCode; }
            set { SetValue(ref m_cReportCode, value, "cReportCode"); }
        }

        private string m_RowState;

        [DataMember]
        public string RowState
        {
            get { return m_RowState; }
            set { SetValue(ref m_RowState, value, "RowState"); }
        }

        private int m_urowhandle;

        [DataMember]
        public int urowhandle
        {
            get { return m_urowhandle; }
            set { SetValue(ref m_urowhandle, value, "urowhandle"); }
        }

        private string m_cStatus;

        [DataMember]
        public string cStatus
        {
            get { return m_cStatus; }
            set { SetValue(ref m_cStatus, value, "cStatus"); }
        }

        private string m_cReportName;

        [DataMember]
        public string cReportName
        {
            get { return m_cReportName; }
            set { SetValue(ref m_cReportName, value, "cReportName"); }
        }
    }
}

/*
 * Holds a file's status text, name and end time as a serializable model derived from
 * ModelBase<PDFStatus>. Each setter hands its backing field by reference to the inherited
 * SetValue, together with the property's own name as a string literal.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PDFStatus : ModelBase<PDFStatus>
    {
        private string m_FileStatus;

        [DataMember]
        public string FileStatus
        {
            get { return m_FileStatus; }
            set { SetValue(ref m_FileStatus, value, "FileStatus"); }
        }

        private string m_FileName;

        [DataMember]
        public string FileName
        {
            get { return m_FileName; }
            set { SetValue(ref m_FileName, value, "FileName"); }
        }

        /// <summary>
        /// Stays at DateTime.MinValue until it is set.
        /// </summary>
        private DateTime m_EndDateTime;

        [DataMember]
        public DateTime EndDateTime
        {
            get { return m_EndDateTime; }
            set { SetValue(ref m_EndDateTime, value, "EndDateTime"); }
        }
    }
}

/*
 * Holds a client code and name, branch code, three email address fields and row status fields,
 * built on ModelBase<SendEmailClientDetails> instead of auto-properties. Each property keeps its
 * value in a private m_ field. Its setter hands that field by reference, the new value and the
 * property name to the inherited SetValue, so every assignment passes through the base class.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SendEmailClientDetails : ModelBase<SendEmailClientDetails>
    {
        /// <summary>
        /// The backing fields carry no DataMember attribute. The serializer reads and writes
        /// through the public properties, so deserialization also goes through SetValue.
        /// </summary>
        private string m_cClientCode;

        [DataMember]
        public string cClientCode
        {
            get { return m_cClientCode; }
            // The name literal is written by hand rather than derived, so a rename that misses it
            // still passes the old name to SetValue.
            set { SetValue(ref m_cClientCode, value, "cClientCode"); }
        }

        private string m_RowState;

        [DataMember]
        public string RowState
        {
            get { return m_RowState; }
            set { SetValue(ref m_RowState, value, "RowState"); }
        }

        private string m_cStatus;

        [DataMember]
        public string cStatus
        {
            get { return m_cStatus; }
            set { SetValue(ref m_cStatus, value, "cStatus"); }
        }

        private int m_urowhandle;

        [DataMember]
        public int urowhandle
        {
            get { return m_urowhandle; }
            set { SetValue(ref m_urowhandle, value, "urowhandle"); }
        }

        private string m_Email;

        [DataMember]
        public string Email
        {
            get { return m_Email; }
            set { SetValue(ref m_Email, value, "Email"); }
        }

        private string m_EmailBCC;

        [DataMember]
        public string EmailBCC
        {
            get { return m_EmailBCC; }
            set { SetValue(ref m_EmailBCC, value, "EmailBCC"); }
        }

        private string m_EmailCC;

        [DataMember]
        public string EmailCC
        {
            get { return m_EmailCC; }
            set { SetValue(ref m_EmailCC, value, "EmailCC"); }
        }

        private string m_cBranchCode;

        [DataMember]
        public string cBranchCode
        {
            get { return m_cBranchCode; }
            set { SetValue(ref m_cBranchCode, value, "cBranchCode"); }
        }

        private string m_cClientName;

        [DataMember]
        public string cClientName
        {
            get { return m_cClientName; }
            set { SetValue(ref m_cClientName, value, "cClientName"); }
        }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SendEmailClientDetails : ModelBase<SendEmailClientDetails>
    {
        private string m_cClientCode;

        [DataMember]
        public string cClientCode
        {
            get { return m_cClientCode; }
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

        private string m_urowhandle;

        [DataMember]
        public string urowhandle
        {
            get { return m_urowhandle; }
            set { SetValue(ref m_urowhandle, value, "urowhandle"); }
        }
    }
}

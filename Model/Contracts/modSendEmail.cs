using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modSendEmail : ModelBase<modSendEmail>
    {
        private DateTime m_EndFindate;

        [DataMember]
        public DateTime EndFindate
        {
            get { return m_EndFindate; }
            set { SetValue(ref m_EndFindate, value, "EndFindate"); }
        }

        private DateTime m_Illiquiddate;

        [DataMember]
        public DateTime Illiquiddate
        {
            get { return m_Illiquiddate; }
            set { SetValue(ref m_Illiquiddate, value, "Illiquiddate"); }
        }

        private DateTime m_StrFindate;

        [DataMember]
        public DateTime StrFindate
        {
            get { return m_StrFindate; }
            set { SetValue(ref m_StrFindate, value, "StrFindate"); }
        }

        private DateTime m_dtemaildate;

        [DataMember]
        public DateTime dtemaildate
        {
            get { return m_dtemaildate; }
            set { SetValue(ref m_dtemaildate, value, "dtemaildate"); }
        }

        private DateTime m_dttilldate;

        [DataMember]
        public DateTime dttilldate
        {
            get { return m_dttilldate; }
            set { SetValue(ref m_dttilldate, value, "dttilldate"); }
        }

        private DateTime m_dttilldate2;

        [DataMember]
        public DateTime dttilldate2
        {
            get { return m_dttilldate2; }
            set { SetValue(ref m_dttilldate2, value, "dttilldate2"); }
        }

        private DateTime m_dttransdate;

        [DataMember]
        public DateTime dttransdate
        {
            get { return m_dttransdate; }
            set { SetValue(ref m_dttransdate, value, "dttransdate"); }
        }
    }
}

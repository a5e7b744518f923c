/*
 * Serializable holder for messages, a service name, CUSERNAME and CPASSWORD strings, a year string
 * and two bool outcomes. It sits in Model.SystemSupport rather than Model, so its default data
 * contract namespace, taken from the CLR namespace, differs from the classes beside it. Each
 * setter passes its backing field by reference and the property name as a literal to the inherited
 * SetValue of ModelBase<modCreateNewFinancialYear>.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model.SystemSupport
{
    [DataContract]
    public class modCreateNewFinancialYear : ModelBase<modCreateNewFinancialYear>
    {
        private string m_CMESSAGE;

        [DataMember]
        public string CMESSAGE
        {
            get { return m_CMESSAGE; }
            set { SetValue(ref m_CMESSAGE, value, "CMESSAGE"); }
        }

        private string m_CSERVICENAME;

        [DataMember]
        public string CSERVICENAME
        {
            get { return m_CSERVICENAME; }
            set { SetValue(ref m_CSERVICENAME, value, "CSERVICENAME"); }
        }

        /// <summary>
        /// RESULT and EXITINGRECROD are non-nullable bools, so both read false until set, even
        /// after deserializing data that omits them.
        /// </summary>
        private bool m_RESULT;

        [DataMember]
        public bool RESULT
        {
            get { return m_RESULT; }
            set { SetValue(ref m_RESULT, value, "RESULT"); }
        }

        private string m_CPASSWORD;

        [DataMember]
        public string CPASSWORD
        {
            get { return m_CPASSWORD; }
            set { SetValue(ref m_CPASSWORD, value, "CPASSWORD"); }
        }

        private string m_CUSERNAME;

        [DataMember]
        public string CUSERNAME
        {
            get { return m_CUSERNAME; }
            set { SetValue(ref m_CUSERNAME, value, "CUSERNAME"); }
        }

        private bool m_EXITINGRECROD;

        [DataMember]
        public bool EXITINGRECROD
        {
            get { return m_EXITINGRECROD; }
            set { SetValue(ref m_EXITINGRECROD, value, "EXITINGRECROD"); }
        }

        private string m_CFAYEAR;

        [DataMember]
        public string CFAYEAR
        {
            get { return m_CFAYEAR; }
            set { SetValue(ref m_CFAYEAR, value, "CFAYEAR"); }
        }
    }
}

/*
 * Data contract with three properties, each backed by a private field and set through SetValue
 * from ModelBase<ScripSpecificValuationParam>. Deserialization runs those setters because
 * [DataMember] marks the properties. Each call passes the property name as a literal.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ScripSpecificValuationParam : ModelBase<ScripSpecificValuationParam>
    {
        private string m_ClientCode;

        [DataMember]
        public string ClientCode
        {
            get { return m_ClientCode; }
            set { SetValue(ref m_ClientCode, value, "ClientCode"); }
        }

        /// <summary>
        /// Plain int; it defaults to 0 until set or received.
        /// </summary>
        private int m_AngleSelcn;

        [DataMember]
        public int AngleSelcn
        {
            get { return m_AngleSelcn; }
            set { SetValue(ref m_AngleSelcn, value, "AngleSelcn"); }
        }

        private string m_ClientName;

        [DataMember]
        public string ClientName
        {
            get { return m_ClientName; }
            set { SetValue(ref m_ClientName, value, "ClientName"); }
        }
    }
}

/*
 * Bank account data contract whose members each keep a private backing field and send writes
 * through the inherited SetValue, passing that field by reference together with the property name.
 * Because [DataMember] sits on the properties, deserialization also writes each value through
 * these setters.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClintBankAccountEnityty : ModelBase<ClintBankAccountEnityty>
    {
        private string m_BankNameAcNo;

        [DataMember]
        public string BankNameAcNo
        {
            get { return m_BankNameAcNo; }
            // The name literal must match the property; renaming one without the other leaves them
            // out of step, and the compiler will not catch it.
            set { SetValue(ref m_BankNameAcNo, value, "BankNameAcNo"); }
        }

        private string m_AccountType;

        [DataMember]
        public string AccountType
        {
            get { return m_AccountType; }
            set { SetValue(ref m_AccountType, value, "AccountType"); }
        }

        private string m_BankAccountNumber;

        [DataMember]
        public string BankAccountNumber
        {
            get { return m_BankAccountNumber; }
            set { SetValue(ref m_BankAccountNumber, value, "BankAccountNumber"); }
        }

        private string m_BankCode;

        [DataMember]
        public string BankCode
        {
            get { return m_BankCode; }
            set { SetValue(ref m_BankCode, value, "BankCode"); }
        }

        private string m_BankName;

        [DataMember]
        public string BankName
        {
            get { return m_BankName; }
            set { SetValue(ref m_BankName, value, "BankName"); }
        }
    }
}

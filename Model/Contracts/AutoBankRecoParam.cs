/*
 * Groups the parameters named for a bank reconciliation run: bank name, cash/bank code, a date,
 * and several check switches. Every property stores into a private m_ field through the inherited
 * SetValue, passing that field by reference with the property name as a literal string. DataMember
 * sits on the properties, so deserialization also goes through these setters.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class AutoBankRecoParam : ModelBase<AutoBankRecoParam>
    {
        private bool m_includeDateChk;

        [DataMember]
        public bool includeDateChk
        {
            get { return m_includeDateChk; }
            set { SetValue(ref m_includeDateChk, value, "includeDateChk"); }
        }

        private bool m_recChkFlag;

        [DataMember]
        public bool recChkFlag
        {
            get { return m_recChkFlag; }
            set { SetValue(ref m_recChkFlag, value, "recChkFlag"); }
        }

        private string m_BankName;

        [DataMember]
        public string BankName
        {
            get { return m_BankName; }
            set { SetValue(ref m_BankName, value, "BankName"); }
        }

        private bool m_IgnoreCheck;

        [DataMember]
        public bool IgnoreCheck
        {
            get { return m_IgnoreCheck; }
            set { SetValue(ref m_IgnoreCheck, value, "IgnoreCheck"); }
        }

        /// <summary>
        /// IncludeReferenceCheck and tnIgnorechqplusrecamount are ints rather than bools like the
        /// other switches. Any integer can be stored in them, and both are 0 when unset.
        /// </summary>
        private int m_IncludeReferenceCheck;

        [DataMember]
        public int IncludeReferenceCheck
        {
            get { return m_IncludeReferenceCheck; }
            set { SetValue(ref m_IncludeReferenceCheck, value, "IncludeReferenceCheck"); }
        }

        /// <summary>
        /// bankRecoDate is a non-nullable DateTime, so a value that is never set is
        /// DateTime.MinValue rather than null.
        /// </summary>
        private DateTime m_bankRecoDate;

        [DataMember]
        public DateTime bankRecoDate
        {
            get { return m_bankRecoDate; }
            set { SetValue(ref m_bankRecoDate, value, "bankRecoDate"); }
        }

        private string m_cashBankCode;

        [DataMember]
        public string cashBankCode
        {
            get { return m_cashBankCode; }
            set { SetValue(ref m_cashBankCode, value, "cashBankCode"); }
        }

        private int m_tnIgnorechqplusrecamount;

        [DataMember]
        public int tnIgnorechqplusrecamount
        {
            get { return m_tnIgnorechqplusrecamount; }
            set { SetValue(ref m_tnIgnorechqplusrecamount, value, "tnIgnorechqplusrecamount"); }
        }
    }
}

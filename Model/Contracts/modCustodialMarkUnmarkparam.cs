/*
 * Serializable parameter set: a transaction date, an int selection, client and scrip codes, a
 * transaction-type string and two settlement filter strings. The class derives from
 * ModelBase<modCustodialMarkUnmarkparam>. Each setter passes its private field by reference and
 * its own name as a literal to the inherited SetValue, so a property rename must also update that
 * literal.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modCustodialMarkUnmarkparam : ModelBase<modCustodialMarkUnmarkparam>
    {
        /// <summary>
        /// Nullable, so an unset transaction date stays null instead of DateTime.MinValue.
        /// </summary>
        private DateTime? m_Trasdt;

        [DataMember]
        public DateTime? Trasdt
        {
            get { return m_Trasdt; }
            set { SetValue(ref m_Trasdt, value, "Trasdt"); }
        }

        private int m_tnAngleselection;

        [DataMember]
        public int tnAngleselection
        {
            get { return m_tnAngleselection; }
            set { SetValue(ref m_tnAngleselection, value, "tnAngleselection"); }
        }

        private string m_ClientCode;

        [DataMember]
        public string ClientCode
        {
            get { return m_ClientCode; }
            set { SetValue(ref m_ClientCode, value, "ClientCode"); }
        }

        private string m_ScripCode;

        [DataMember]
        public string ScripCode
        {
            get { return m_ScripCode; }
            set { SetValue(ref m_ScripCode, value, "ScripCode"); }
        }

        private string m_tcTrantype;

        [DataMember]
        public string tcTrantype
        {
            get { return m_tcTrantype; }
            set { SetValue(ref m_tcTrantype, value, "tcTrantype"); }
        }

        /// <summary>
        /// Both settlement filters are free-form strings; nothing in this class validates or
        /// combines them.
        /// </summary>
        private string m_tcCashsettlementfilter;

        [DataMember]
        public string tcCashsettlementfilter
        {
            get { return m_tcCashsettlementfilter; }
            set { SetValue(ref m_tcCashsettlementfilter, value, "tcCashsettlementfilter"); }
        }

        private string m_tcFosettlementfilter;

        [DataMember]
        public string tcFosettlementfilter
        {
            get { return m_tcFosettlementfilter; }
            set { SetValue(ref m_tcFosettlementfilter, value, "tcFosettlementfilter"); }
        }
    }
}

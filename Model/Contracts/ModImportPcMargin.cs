/*
 * Data contract for one margin import option row. It holds an exchange, a selection flag, an
 * operation, a status, and switches for reverse margin, delimited export, extra span, MTM margin,
 * span calculation and product classification. Each property writes its private field only through
 * SetValue inherited from ModelBase<ModImportPcMargin>, and serialization goes through these
 * properties.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModImportPcMargin : ModelBase<ModImportPcMargin>
    {
        private string m_CEXCHANGE;

        [DataMember]
        public string CEXCHANGE
        {
            get { return m_CEXCHANGE; }
            // Setters pass the property name as a literal, so renaming a property requires
            // updating that string too.
            set { SetValue(ref m_CEXCHANGE, value, "CEXCHANGE"); }
        }

        /// <summary>
        /// NSelect is a bool defaulting to false, so a newly created row starts unselected.
        /// </summary>
        private bool m_NSelect;

        [DataMember]
        public bool NSelect
        {
            get { return m_NSelect; }
            set { SetValue(ref m_NSelect, value, "NSelect"); }
        }

        private string m_OPERATION;

        /// <summary>
        /// OPERATION and CSTATUS are free strings; this class enforces no set of allowed values.
        /// </summary>
        [DataMember]
        public string OPERATION
        {
            get { return m_OPERATION; }
            set { SetValue(ref m_OPERATION, value, "OPERATION"); }
        }

        /// <summary>
        /// tnApplyreversemargin is an int while NAppReverseMargin is a string. Both exist side by
        /// side, and nothing here keeps them in agreement.
        /// </summary>
        private int m_tnApplyreversemargin;

        [DataMember]
        public int tnApplyreversemargin
        {
            get { return m_tnApplyreversemargin; }
            set { SetValue(ref m_tnApplyreversemargin, value, "tnApplyreversemargin"); }
        }

        private string m_CSTATUS;

        [DataMember]
        public string CSTATUS
        {
            get { return m_CSTATUS; }
            set { SetValue(ref m_CSTATUS, value, "CSTATUS"); }
        }

        /// <summary>
        /// The N-prefixed switches are strings, not numbers or bools, so they carry whatever text
        /// the sender supplies and need parsing before numeric use.
        /// </summary>
        private string m_NAppReverseMargin;

        [DataMember]
        public string NAppReverseMargin
        {
            get { return m_NAppReverseMargin; }
            set { SetValue(ref m_NAppReverseMargin, value, "NAppReverseMargin"); }
        }

        private string m_NExpDelimited;

        [DataMember]
        public string NExpDelimited
        {
            get { return m_NExpDelimited; }
            set { SetValue(ref m_NExpDelimited, value, "NExpDelimited"); }
        }

        private string m_NExtraSpanMargin;

        [DataMember]
        public string NExtraSpanMargin
        {
            get { return m_NExtraSpanMargin; }
            set { SetValue(ref m_NExtraSpanMargin, value, "NExtraSpanMargin"); }
        }

        private string m_NIncludeMTMMargin;

        [DataMember]
        public string NIncludeMTMMargin
        {
            get { return m_NIncludeMTMMargin; }
            set { SetValue(ref m_NIncludeMTMMargin, value, "NIncludeMTMMargin"); }
        }

        private string m_NIntSpanCalculation;

        [DataMember]
        public string NIntSpanCalculation
        {
            get { return m_NIntSpanCalculation; }
            set { SetValue(ref m_NIntSpanCalculation, value, "NIntSpanCalculation"); }
        }

        private string m_NOnlyStoSpan;

        [DataMember]
        public string NOnlyStoSpan
        {
            get { return m_NOnlyStoSpan; }
            set { SetValue(ref m_NOnlyStoSpan, value, "NOnlyStoSpan"); }
        }

        private string m_NProdClassification;

        [DataMember]
        public string NProdClassification
        {
            get { return m_NProdClassification; }
            set { SetValue(ref m_NProdClassification, value, "NProdClassification"); }
        }
    }
}

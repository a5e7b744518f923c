/*
 * Collects close-out request settings as a data contract: two string filters, a combo selection
 * string, two int values and two optional dates. Each setter passes its private field by
 * reference, together with the property name as a literal, to ModelBase's SetValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modInternalCloseOutparam : ModelBase<modInternalCloseOutparam>
    {
        private string m_cCashsettlementfilter;

        [DataMember]
        public string cCashsettlementfilter
        {
            get { return m_cCashsettlementfilter; }
            // The compiler does not tie this literal to the property, so renaming the property
            // means updating the literal as well.
            set { SetValue(ref m_cCashsettlementfilter, value, "cCashsettlementfilter"); }
        }

        /// <summary>
        /// Int values default to 0 when never set, and any int is accepted here.
        /// </summary>
        private int m_nDratleastavg;

        [DataMember]
        public int nDratleastavg
        {
            get { return m_nDratleastavg; }
            set { SetValue(ref m_nDratleastavg, value, "nDratleastavg"); }
        }

        private int m_nOnMarketRate;

        [DataMember]
        public int nOnMarketRate
        {
            get { return m_nOnMarketRate; }
            set { SetValue(ref m_nOnMarketRate, value, "nOnMarketRate"); }
        }

        /// <summary>
        /// These dates are nullable, so null means no date was given rather than DateTime.MinValue.
        /// </summary>
        private DateTime? m_Trasdt;

        [DataMember]
        public DateTime? Trasdt
        {
            get { return m_Trasdt; }
            set { SetValue(ref m_Trasdt, value, "Trasdt"); }
        }

        private string m_cmbCloseout;

        [DataMember]
        public string cmbCloseout
        {
            get { return m_cmbCloseout; }
            set { SetValue(ref m_cmbCloseout, value, "cmbCloseout"); }
        }

        private DateTime? m_Closeoutdt;

        [DataMember]
        public DateTime? Closeoutdt
        {
            get { return m_Closeoutdt; }
            set { SetValue(ref m_Closeoutdt, value, "Closeoutdt"); }
        }

        private string m_cInternalfilter;

        [DataMember]
        public string cInternalfilter
        {
            get { return m_cInternalfilter; }
            set { SetValue(ref m_cInternalfilter, value, "cInternalfilter"); }
        }
    }
}

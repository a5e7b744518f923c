/*
 * Holds two dates and ten double amounts as one data-contract object, each a DataMember property
 * over a private field. Every setter calls the inherited SetValue with the field by reference, the
 * new value and the property's own name as a string. Whatever SetValue does on a change therefore
 * applies alike to all twelve properties. Getters return the field directly.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ActualSettlementReportParam : ModelBase<ActualSettlementReportParam>
    {
        /// <summary>
        /// An unset DateTime field holds DateTime.MinValue, and that is the value serialized if no
        /// caller assigns the date.
        /// </summary>
        private DateTime m_DTRANDATE;

        [DataMember]
        public DateTime DTRANDATE
        {
            get { return m_DTRANDATE; }
            // The name literal is tied to the property only by hand, so renaming the property
            // means changing this string as well; the same holds for every setter here.
            set { SetValue(ref m_DTRANDATE, value, "DTRANDATE"); }
        }

        /// <summary>
        /// Doubles default to 0, so an amount that is never assigned is sent as zero rather than
        /// left out.
        /// </summary>
        private double m_NTEMPDEPOSITEEXCHANGE;

        [DataMember]
        public double NTEMPDEPOSITEEXCHANGE
        {
            get { return m_NTEMPDEPOSITEEXCHANGE; }
            set { SetValue(ref m_NTEMPDEPOSITEEXCHANGE, value, "NTEMPDEPOSITEEXCHANGE"); }
        }

        private double m_NTEMPDEPOSITEFUND;

        [DataMember]
        public double NTEMPDEPOSITEFUND
        {
            get { return m_NTEMPDEPOSITEFUND; }
            set { SetValue(ref m_NTEMPDEPOSITEFUND, value, "NTEMPDEPOSITEFUND"); }
        }

        private DateTime m_DMARKETDATE;

        [DataMember]
        public DateTime DMARKETDATE
        {
            get { return m_DMARKETDATE; }
            set { SetValue(ref m_DMARKETDATE, value, "DMARKETDATE"); }
        }

        /// <summary>
        /// NTOTAL1 and NTOTAL2 are plain stored values; nothing in this class sums the other
        /// amounts into them.
        /// </summary>
        private double m_NTOTAL1;

        [DataMember]
        public double NTOTAL1
        {
            get { return m_NTOTAL1; }
            set { SetValue(ref m_NTOTAL1, value, "NTOTAL1"); }
        }

        private double m_NDEPOSITEEXCHANGE;

        [DataMember]
        public double NDEPOSITEEXCHANGE
        {
            get { return m_NDEPOSITEEXCHANGE; }
            set { SetValue(ref m_NDEPOSITEEXCHANGE, value, "NDEPOSITEEXCHANGE"); }
        }

        private double m_NDEPOSITEFUND;

        [DataMember]
        public double NDEPOSITEFUND
        {
            get { return m_NDEPOSITEFUND; }
            set { SetValue(ref m_NDEPOSITEFUND, value, "NDEPOSITEFUND"); }
        }

        private double m_NBENVALUE;

        [DataMember]
        public double NBENVALUE
        {
            get { return m_NBENVALUE; }
            set { SetValue(ref m_NBENVALUE, value, "NBENVALUE"); }
        }

        private double m_NCLRCLIENTBANKBAL;

        [DataMember]
        public double NCLRCLIENTBANKBAL
        {
            get { return m_NCLRCLIENTBANKBAL; }
            set { SetValue(ref m_NCLRCLIENTBANKBAL, value, "NCLRCLIENTBANKBAL"); }
        }

        private double m_NTOTAL2;

        [DataMember]
        public double NTOTAL2
        {
            get { return m_NTOTAL2; }
            set { SetValue(ref m_NTOTAL2, value, "NTOTAL2"); }
        }

        private double m_NTOTALCREDITOR;

        [DataMember]
        public double NTOTALCREDITOR
        {
            get { return m_NTOTALCREDITOR; }
            set { SetValue(ref m_NTOTALCREDITOR, value, "NTOTALCREDITOR"); }
        }

        private double m_NCLRSETTLEBANKBAL;

        [DataMember]
        public double NCLRSETTLEBANKBAL
        {
            get { return m_NCLRSETTLEBANKBAL; }
            set { SetValue(ref m_NCLRSETTLEBANKBAL, value, "NCLRSETTLEBANKBAL"); }
        }
    }
}

/*
 * Parameter set whose seven properties each keep a private backing field and assign it through
 * SetValue from ModelBase<BuyInReversalparam>, passing the property's own name. All of them are
 * data members: three ints, two time strings and two DateTime values.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BuyInReversalparam : ModelBase<BuyInReversalparam>
    {
        /// <summary>
        /// The tn fields are plain ints that start at 0, and this class enforces no range on them.
        /// </summary>
        private int m_tnDratleastavg;

        [DataMember]
        public int tnDratleastavg
        {
            get { return m_tnDratleastavg; }
            set { SetValue(ref m_tnDratleastavg, value, "tnDratleastavg"); }
        }

        private int m_tnInterexchangebuy;

        [DataMember]
        public int tnInterexchangebuy
        {
            get { return m_tnInterexchangebuy; }
            set { SetValue(ref m_tnInterexchangebuy, value, "tnInterexchangebuy"); }
        }

        private int m_tnReversalTime;

        [DataMember]
        public int tnReversalTime
        {
            get { return m_tnReversalTime; }
            set { SetValue(ref m_tnReversalTime, value, "tnReversalTime"); }
        }

        /// <summary>
        /// Start and end times are held as strings, so their format is not checked here, and
        /// nothing compares tcStartTime with tcEndTime.
        /// </summary>
        private string m_tcEndTime;

        [DataMember]
        public string tcEndTime
        {
            get { return m_tcEndTime; }
            set { SetValue(ref m_tcEndTime, value, "tcEndTime"); }
        }

        private string m_tcStartTime;

        [DataMember]
        public string tcStartTime
        {
            get { return m_tcStartTime; }
            set { SetValue(ref m_tcStartTime, value, "tcStartTime"); }
        }

        /// <summary>
        /// Unset DateTime fields hold DateTime.MinValue.
        /// </summary>
        private DateTime m_tdReversaldate;

        [DataMember]
        public DateTime tdReversaldate
        {
            get { return m_tdReversaldate; }
            set { SetValue(ref m_tdReversaldate, value, "tdReversaldate"); }
        }

        private DateTime m_tdTransactiondate;

        [DataMember]
        public DateTime tdTransactiondate
        {
            get { return m_tdTransactiondate; }
            set { SetValue(ref m_tdTransactiondate, value, "tdTransactiondate"); }
        }
    }
}

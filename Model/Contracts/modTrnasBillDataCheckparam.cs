/*
 * Bindable parameter object of a FromDate/ToDate pair and an Exchange string, each backed by a
 * private m_ field and assigned through SetValue inherited from
 * ModelBase<modTrnasBillDataCheckparam>.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modTrnasBillDataCheckparam : ModelBase<modTrnasBillDataCheckparam>
    {
        /// <summary>
        /// Both dates default to DateTime.MinValue, and nothing here checks that FromDate is not
        /// after ToDate.
        /// </summary>
        private DateTime m_FromDate;

        [DataMember]
        public DateTime FromDate
        {
            get { return m_FromDate; }
            set { SetValue(ref m_FromDate, value, "FromDate"); }
        }

        private DateTime m_ToDate;

        [DataMember]
        public DateTime ToDate
        {
            get { return m_ToDate; }
            set { SetValue(ref m_ToDate, value, "ToDate"); }
        }

        private string m_Exchange;

        [DataMember]
        public string Exchange
        {
            get { return m_Exchange; }
            set { SetValue(ref m_Exchange, value, "Exchange"); }
        }
    }
}

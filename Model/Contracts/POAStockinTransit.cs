/*
 * Holds three dates and a selected getSettlementMaster item as a serializable model built on
 * ModelBase<POAStockinTransit>. Every setter passes its backing field by reference to the
 * inherited SetValue, together with the property's own name as a literal. A renamed property
 * therefore needs its literal renamed to match.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class POAStockinTransit : ModelBase<POAStockinTransit>
    {
        private DateTime m_HoldDate;

        [DataMember]
        public DateTime HoldDate
        {
            get { return m_HoldDate; }
            set { SetValue(ref m_HoldDate, value, "HoldDate"); }
        }

        private DateTime m_InTransitDate;

        [DataMember]
        public DateTime InTransitDate
        {
            get { return m_InTransitDate; }
            set { SetValue(ref m_InTransitDate, value, "InTransitDate"); }
        }

        /// <summary>
        /// Holds a reference, so it is null until assigned.
        /// </summary>
        private getSettlementMaster m_SelectedBseEXchItem;

        [DataMember]
        public getSettlementMaster SelectedBseEXchItem
        {
            get { return m_SelectedBseEXchItem; }
            set { SetValue(ref m_SelectedBseEXchItem, value, "SelectedBseEXchItem"); }
        }

        private DateTime m_TrnDate;

        [DataMember]
        public DateTime TrnDate
        {
            get { return m_TrnDate; }
            set { SetValue(ref m_TrnDate, value, "TrnDate"); }
        }
    }
}

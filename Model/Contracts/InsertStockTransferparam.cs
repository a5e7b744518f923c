/*
 * Bindable parameter object holding a nullable quantity, two nullable dates, an exchange code and
 * a nested getSettlementMaster item. Each is stored in a private field and written through the
 * inherited SetValue with its property name as a string.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class InsertStockTransferparam : ModelBase<InsertStockTransferparam>
    {
        /// <summary>
        /// Nullable double: null means no quantity was given, which is distinct from 0.
        /// </summary>
        private double? m_Qty;

        [DataMember]
        public double? Qty
        {
            get { return m_Qty; }
            set { SetValue(ref m_Qty, value, "Qty"); }
        }

        private DateTime? m_TransDate;

        [DataMember]
        public DateTime? TransDate
        {
            get { return m_TransDate; }
            set { SetValue(ref m_TransDate, value, "TransDate"); }
        }

        /// <summary>
        /// The nested item is serialized inside this contract, so its type must be serializable by
        /// the same serializer.
        /// </summary>
        private getSettlementMaster m_SelectedBseEXchItem;

        [DataMember]
        public getSettlementMaster SelectedBseEXchItem
        {
            get { return m_SelectedBseEXchItem; }
            set { SetValue(ref m_SelectedBseEXchItem, value, "SelectedBseEXchItem"); }
        }

        private DateTime? m_Trasdt;

        [DataMember]
        public DateTime? Trasdt
        {
            get { return m_Trasdt; }
            set { SetValue(ref m_Trasdt, value, "Trasdt"); }
        }

        private string m_ExchCode;

        [DataMember]
        public string ExchCode
        {
            get { return m_ExchCode; }
            set { SetValue(ref m_ExchCode, value, "ExchCode"); }
        }
    }
}

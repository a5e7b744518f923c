/*
 * Holds one client's delivery request figures: client, branch and internal codes, request and
 * release amounts, market rate and value, available quantity and margin, debit balance and a date
 * range. Every property routes its setter through SetValue from ModelBase with the property name
 * as a string literal, and DataContractSerializer uses the same setters when reading. Amounts mix
 * decimal, double and int, so arithmetic across them needs explicit casts.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// Derives from ModelBase over its own type, which supplies SetValue.
    /// </summary>
    [DataContract]
    public class DeliveryRequestEntity : ModelBase<DeliveryRequestEntity>
    {
        private DateTime m_TransactionDate;

        [DataMember]
        public DateTime TransactionDate
        {
            get { return m_TransactionDate; }
            set { SetValue(ref m_TransactionDate, value, "TransactionDate"); }
        }

        private string m_ClientCode;

        [DataMember]
        public string ClientCode
        {
            get { return m_ClientCode; }
            set { SetValue(ref m_ClientCode, value, "ClientCode"); }
        }

        private string m_ClientName;

        [DataMember]
        public string ClientName
        {
            get { return m_ClientName; }
            set { SetValue(ref m_ClientName, value, "ClientName"); }
        }

        private string m_BranchCode;

        [DataMember]
        public string BranchCode
        {
            get { return m_BranchCode; }
            set { SetValue(ref m_BranchCode, value, "BranchCode"); }
        }

        /// <summary>
        /// TotalRequestAmount and TotalReleaseStockAmount are decimal, while NewMarketValue and
        /// MarketRate are double; C# has no implicit conversion between the two, so combining them
        /// needs an explicit cast.
        /// </summary>
        private decimal m_TotalRequestAmount;

        [DataMember]
        public decimal TotalRequestAmount
        {
            get { return m_TotalRequestAmount; }
            set { SetValue(ref m_TotalRequestAmount, value, "TotalRequestAmount"); }
        }

        private double m_NewMarketValue;

        [DataMember]
        public double NewMarketValue
        {
            get { return m_NewMarketValue; }
            set { SetValue(ref m_NewMarketValue, value, "NewMarketValue"); }
        }

        private decimal m_TotalReleaseStockAmount;

        [DataMember]
        public decimal TotalReleaseStockAmount
        {
            get { return m_TotalReleaseStockAmount; }
            set { SetValue(ref m_TotalReleaseStockAmount, value, "TotalReleaseStockAmount"); }
        }

        private string m_BranchName;

        [DataMember]
        public string BranchName
        {
            get { return m_BranchName; }
            set { SetValue(ref m_BranchName, value, "BranchName"); }
        }

        private string m_InternalCode;

        [DataMember]
        public string InternalCode
        {
            get { return m_InternalCode; }
            set { SetValue(ref m_InternalCode, value, "InternalCode"); }
        }

        private DateTime m_MaxDate;

        [DataMember]
        public DateTime MaxDate
        {
            get { return m_MaxDate; }
            set { SetValue(ref m_MaxDate, value, "MaxDate"); }
        }

        /// <summary>
        /// A string, so any flag text is accepted, not only a fixed set.
        /// </summary>
        private string m_ActiveFlag;

        [DataMember]
        public string ActiveFlag
        {
            get { return m_ActiveFlag; }
            set { SetValue(ref m_ActiveFlag, value, "ActiveFlag"); }
        }

        /// <summary>
        /// Decimal, so a quantity times MarketRate needs a cast, for example 10m * (decimal)101.5
        /// gives 1015.0m.
        /// </summary>
        private decimal m_AvailableQty;

        [DataMember]
        public decimal AvailableQty
        {
            get { return m_AvailableQty; }
            set { SetValue(ref m_AvailableQty, value, "AvailableQty"); }
        }

        private string m_CLDPCode;

        [DataMember]
        public string CLDPCode
        {
            get { return m_CLDPCode; }
            set { SetValue(ref m_CLDPCode, value, "CLDPCode"); }
        }

        private decimal m_ClientDebitBalance;

        [DataMember]
        public decimal ClientDebitBalance
        {
            get { return m_ClientDebitBalance; }
            set { SetValue(ref m_ClientDebitBalance, value, "ClientDebitBalance"); }
        }

        /// <summary>
        /// Double while MarketValue is decimal; storing rate times quantity in MarketValue requires
        /// converting the double result to decimal.
        /// </summary>
        private double m_MarketRate;

        [DataMember]
        public double MarketRate
        {
            get { return m_MarketRate; }
            set { SetValue(ref m_MarketRate, value, "MarketRate"); }
        }

        private decimal m_MarketValue;

        [DataMember]
        public decimal MarketValue
        {
            get { return m_MarketValue; }
            set { SetValue(ref m_MarketValue, value, "MarketValue"); }
        }

        /// <summary>
        /// MinDate and MaxDate are independent; nothing here keeps MinDate at or before MaxDate,
        /// and both read DateTime.MinValue when unset.
        /// </summary>
        private DateTime m_MinDate;

        [DataMember]
        public DateTime MinDate
        {
            get { return m_MinDate; }
            set { SetValue(ref m_MinDate, value, "MinDate"); }
        }

        /// <summary>
        /// Plain text with no format check in this type.
        /// </summary>
        private string m_PanNumber;

        [DataMember]
        public string PanNumber
        {
            get { return m_PanNumber; }
            set { SetValue(ref m_PanNumber, value, "PanNumber"); }
        }

        /// <summary>
        /// An int, so a decimal margin must be cast explicitly, which truncates toward zero:
        /// 1500.75m becomes 1500.
        /// </summary>
        private int m_TotalAvailableMargin;

        [DataMember]
        public int TotalAvailableMargin
        {
            get { return m_TotalAvailableMargin; }
            set { SetValue(ref m_TotalAvailableMargin, value, "TotalAvailableMargin"); }
        }
    }
}

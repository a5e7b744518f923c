/*
 * Serializable settings object whose properties each store into a private backing field through
 * the inherited SetValue, passing the field by reference and the property name as a literal.
 * DataMember sits on the properties, so DataContractSerializer reads through the getters and, on
 * deserialization, writes through the setters, which runs SetValue for each member present in the
 * incoming data. Members go on the wire in alphabetical order, not in declaration order. The
 * numeric members are short, the two dates are non-nullable DateTime defaulting to
 * DateTime.MinValue, and the rest are strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    /// <summary>
    /// The generic argument is this class itself, so the base is closed over ModNBFCtoSecurities; a
    /// subclass would still bind it to this type.
    /// </summary>
    [DataContract]
    public class ModNBFCtoSecurities : ModelBase<ModNBFCtoSecurities>
    {
        /// <summary>
        /// Short backing field, so only values from -32768 to 32767 fit; the property setter is its
        /// only writer here.
        /// </summary>
        private short m_NBFCFundTrasnferExchangeBalance;

        [DataMember]
        public short NBFCFundTrasnferExchangeBalance
        {
            get { return m_NBFCFundTrasnferExchangeBalance; }
            // The third argument must match the property name exactly; it is a string literal, so
            // renaming the property will not update it.
            set { SetValue(ref m_NBFCFundTrasnferExchangeBalance, value, "NBFCFundTrasnferExchangeBalance"); }
        }

        /// <summary>
        /// Non-nullable, so an unset date is DateTime.MinValue rather than absent, and "not chosen"
        /// cannot be told apart from the minimum date.
        /// </summary>
        private DateTime m_FinancialUpto;

        [DataMember]
        public DateTime FinancialUpto
        {
            get { return m_FinancialUpto; }
            set { SetValue(ref m_FinancialUpto, value, "FinancialUpto"); }
        }

        /// <summary>
        /// The same DateTime.MinValue default applies here as for FinancialUpto.
        /// </summary>
        private DateTime m_TransactionDate;

        [DataMember]
        public DateTime TransactionDate
        {
            get { return m_TransactionDate; }
            set { SetValue(ref m_TransactionDate, value, "TransactionDate"); }
        }

        private string m_BankFormatToBeUsed;

        [DataMember]
        public string BankFormatToBeUsed
        {
            get { return m_BankFormatToBeUsed; }
            set { SetValue(ref m_BankFormatToBeUsed, value, "BankFormatToBeUsed"); }
        }

        /// <summary>
        /// IgnorePaisa, IncludeFutureAndOption and IncludeMarginAccount are shorts, not bools, so
        /// any short value is accepted; nothing here limits them to 0 or 1.
        /// </summary>
        private short m_IgnorePaisa;

        [DataMember]
        public short IgnorePaisa
        {
            get { return m_IgnorePaisa; }
            set { SetValue(ref m_IgnorePaisa, value, "IgnorePaisa"); }
        }

        private short m_IncludeFutureAndOption;

        [DataMember]
        public short IncludeFutureAndOption
        {
            get { return m_IncludeFutureAndOption; }
            set { SetValue(ref m_IncludeFutureAndOption, value, "IncludeFutureAndOption"); }
        }

        private short m_IncludeMarginAccount;

        [DataMember]
        public short IncludeMarginAccount
        {
            get { return m_IncludeMarginAccount; }
            set { SetValue(ref m_IncludeMarginAccount, value, "IncludeMarginAccount"); }
        }

        /// <summary>
        /// The NBFCFundTrasnfer* group and the SecurityFirm* group are parallel string sets with
        /// CBSeries, CashBank, Exchange and Narration members; each spelling is also the serialized
        /// member name, so it has to stay unchanged for payloads to match.
        /// </summary>
        private string m_NBFCFundTrasnferCBSeries;

        [DataMember]
        public string NBFCFundTrasnferCBSeries
        {
            get { return m_NBFCFundTrasnferCBSeries; }
            set { SetValue(ref m_NBFCFundTrasnferCBSeries, value, "NBFCFundTrasnferCBSeries"); }
        }

        private string m_NBFCFundTrasnferCashBank;

        [DataMember]
        public string NBFCFundTrasnferCashBank
        {
            get { return m_NBFCFundTrasnferCashBank; }
            set { SetValue(ref m_NBFCFundTrasnferCashBank, value, "NBFCFundTrasnferCashBank"); }
        }

        /// <summary>
        /// This balance is text, while NBFCFundTrasnferExchangeBalance is a short, so code that
        /// compares the two must convert one side.
        /// </summary>
        private string m_NBFCFundTrasnferCashBankBalance;

        [DataMember]
        public string NBFCFundTrasnferCashBankBalance
        {
            get { return m_NBFCFundTrasnferCashBankBalance; }
            set { SetValue(ref m_NBFCFundTrasnferCashBankBalance, value, "NBFCFundTrasnferCashBankBalance"); }
        }

        private string m_NBFCFundTrasnferExchange;

        [DataMember]
        public string NBFCFundTrasnferExchange
        {
            get { return m_NBFCFundTrasnferExchange; }
            set { SetValue(ref m_NBFCFundTrasnferExchange, value, "NBFCFundTrasnferExchange"); }
        }

        private string m_NBFCFundTrasnferFundTranfer;

        [DataMember]
        public string NBFCFundTrasnferFundTranfer
        {
            get { return m_NBFCFundTrasnferFundTranfer; }
            set { SetValue(ref m_NBFCFundTrasnferFundTranfer, value, "NBFCFundTrasnferFundTranfer"); }
        }

        private string m_NBFCFundTrasnferNarration;

        [DataMember]
        public string NBFCFundTrasnferNarration
        {
            get { return m_NBFCFundTrasnferNarration; }
            set { SetValue(ref m_NBFCFundTrasnferNarration, value, "NBFCFundTrasnferNarration"); }
        }

        private string m_NBFCFundTrasnferPOABankCode;

        [DataMember]
        public string NBFCFundTrasnferPOABankCode
        {
            get { return m_NBFCFundTrasnferPOABankCode; }
            set { SetValue(ref m_NBFCFundTrasnferPOABankCode, value, "NBFCFundTrasnferPOABankCode"); }
        }

        /// <summary>
        /// The SecurityFirm* members pair with the NBFCFundTrasnfer* ones, but this side has a
        /// Number member where the other has POABankCode and FundTranfer.
        /// </summary>
        private string m_SecurityFirm;

        [DataMember]
        public string SecurityFirm
        {
            get { return m_SecurityFirm; }
            set { SetValue(ref m_SecurityFirm, value, "SecurityFirm"); }
        }

        private string m_SecurityFirmCBSeries;

        [DataMember]
        public string SecurityFirmCBSeries
        {
            get { return m_SecurityFirmCBSeries; }
            set { SetValue(ref m_SecurityFirmCBSeries, value, "SecurityFirmCBSeries"); }
        }

        private string m_SecurityFirmCashBank;

        [DataMember]
        public string SecurityFirmCashBank
        {
            get { return m_SecurityFirmCashBank; }
            set { SetValue(ref m_SecurityFirmCashBank, value, "SecurityFirmCashBank"); }
        }

        private string m_SecurityFirmExchange;

        [DataMember]
        public string SecurityFirmExchange
        {
            get { return m_SecurityFirmExchange; }
            set { SetValue(ref m_SecurityFirmExchange, value, "SecurityFirmExchange"); }
        }

        private string m_SecurityFirmNarration;

        [DataMember]
        public string SecurityFirmNarration
        {
            get { return m_SecurityFirmNarration; }
            set { SetValue(ref m_SecurityFirmNarration, value, "SecurityFirmNarration"); }
        }

        /// <summary>
        /// SecurityFirmNumber is a string, so leading zeros survive a round trip.
        /// </summary>
        private string m_SecurityFirmNumber;

        [DataMember]
        public string SecurityFirmNumber
        {
            get { return m_SecurityFirmNumber; }
            set { SetValue(ref m_SecurityFirmNumber, value, "SecurityFirmNumber"); }
        }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModNBFCtoSecurities
    {
        [DataMember]
        public short NBFCFundTrasnferExchangeBalance { get; set; }

        [DataMember]
        public DateTime FinancialUpto { get; set; }

        [DataMember]
        public DateTime TransactionDate { get; set; }

        [DataMember]
        public string BankFormatToBeUsed { get; set; }

        [DataMember]
        public short IgnorePaisa { get; set; }

        [DataMember]
        public short IncludeFutureAndOption { get; set; }

        [DataMember]
        public short IncludeMarginAccount { get; set; }

        [DataMember]
        public string NBFCFundTrasnferCBSeries { get; set; }

        [DataMember]
        public string NBFCFundTrasnferCashBank { get; set; }

        [DataMember]
        public string NBFCFundTrasnferCashBankBalance { get; set; }

        [DataMember]
        public string NBFCFundTrasnferExchange { get; set; }

        [DataMember]
        public string NBFCFundTrasnferFundTranfer { get; set; }

        [DataMember]
        public string NBFCFundTrasnferNarration { get; set; }

        [DataMember]
        public string NBFCFundTrasnferPOABankCode { get; set; }

        [DataMember]
        public string SecurityFirm { get; set; }

        [DataMember]
        public string SecurityFirmCBSeries { get; set; }

        [DataMember]
        public string SecurityFirmCashBank { get; set; }

        [DataMember]
        public string SecurityFirmExchange { get; set; }

        [DataMember]
        public string SecurityFirmNarration { get; set; }

        [DataMember]
        public string SecurityFirmNumber { get; set; }
    }
}

/*
 * Carries one payment request record: the client's identity, PAN, mobile and CIF number, bank
 * account, code, name and IFSC, the firm bank and payment mode, the received amount and product,
 * balances and maximum payout, and status and token strings. Amounts are doubles, so they are
 * subject to binary rounding. ReceivedAmt defaults to zero, while the balance and payout values
 * are nullable.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modABMSCIPayReq
    {
        [DataMember]
        public string FirmBank { get; set; }

        [DataMember]
        public string PaymentMode { get; set; }

        [DataMember]
        public double ReceivedAmt { get; set; }

        [DataMember]
        public string BankAccNumber { get; set; }

        [DataMember]
        public string BankCode { get; set; }

        [DataMember]
        public string BankName { get; set; }

        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string AccountNo { get; set; }

        [DataMember]
        public string BankcdAcNo { get; set; }

        /// <summary>
        /// Nullable, so a missing balance stays null and can be told apart from a zero balance.
        /// </summary>
        [DataMember]
        public double? ClearBalance { get; set; }

        [DataMember]
        public double? LedgerBal { get; set; }

        [DataMember]
        public double? MaxPayout { get; set; }

        /// <summary>
        /// A non-nullable int, so an absent product code deserializes as zero.
        /// </summary>
        [DataMember]
        public int ProductCode { get; set; }

        [DataMember]
        public string cIfsccode { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string ProductDesc { get; set; }

        /// <summary>
        /// RequestProcessed and IntraDay are free strings, not bools, so callers must agree on the
        /// values they use.
        /// </summary>
        [DataMember]
        public string RequestProcessed { get; set; }

        [DataMember]
        public string TokenNo { get; set; }

        [DataMember]
        public string IntraDay { get; set; }

        [DataMember]
        public string CIFNumber { get; set; }

        [DataMember]
        public string CPanNum { get; set; }

        [DataMember]
        public string Cmobileno { get; set; }
    }
}

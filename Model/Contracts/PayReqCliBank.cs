/*
 * Carries one payment request with a client's bank fields as a data contract of fifteen members.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PayReqCliBank
    {
        [DataMember]
        public string PaymentMode { get; set; }

        [DataMember]
        public string BankAccountNumber { get; set; }

        [DataMember]
        public string BankCode { get; set; }

        [DataMember]
        public string IFSCCode { get; set; }

        /// <summary>
        /// ReceivedAmt is an int here, so this type cannot hold a fraction such as 1500.75 or a
        /// null, both of which PaymentRequestEntity's double? can.
        /// </summary>
        [DataMember]
        public int ReceivedAmt { get; set; }

        [DataMember]
        public string Remark { get; set; }

        /// <summary>
        /// Token is a string here, while PaymentRequestEntity types it as an int.
        /// </summary>
        [DataMember]
        public string Token { get; set; }

        [DataMember]
        public string BankName { get; set; }

        [DataMember]
        public double ClearBalance { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string Clientcode { get; set; }

        /// <summary>
        /// LedgerBal and MaxPayout are text, while ClearBalance is a double, so only ClearBalance
        /// has a numeric type.
        /// </summary>
        [DataMember]
        public string LedgerBal { get; set; }

        [DataMember]
        public string MaxPayout { get; set; }

        [DataMember]
        public string PanNumber { get; set; }

        [DataMember]
        public string Status { get; set; }
    }
}

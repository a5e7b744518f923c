/*
 * Serializable request record of auto-properties: string code and account members, two ints and
 * one double, with no validation and no defaults beyond the language's own.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modPayReq
    {
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public int Token { get; set; }

        [DataMember]
        public int nSource { get; set; }

        [DataMember]
        public string BankAccNumber { get; set; }

        [DataMember]
        public string BankCode { get; set; }

        [DataMember]
        public string FirmBank { get; set; }

        [DataMember]
        public string NIntraDay { get; set; }

        [DataMember]
        public string PaymentMode { get; set; }

        /// <summary>
        /// ReceivedAmt is a binary floating-point double and is 0 until it is set.
        /// </summary>
        [DataMember]
        public double ReceivedAmt { get; set; }

        [DataMember]
        public string cIfsccode { get; set; }
    }
}

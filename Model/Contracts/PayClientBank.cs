/*
 * Carries five strings as a data contract. PayReqCliBank and PaymentRequestEntity repeat these
 * same five names and types.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PayClientBank
    {
        [DataMember]
        public string IFSCCode { get; set; }

        [DataMember]
        public string BankAccountNumber { get; set; }

        [DataMember]
        public string BankCode { get; set; }

        [DataMember]
        public string BankName { get; set; }

        [DataMember]
        public string PaymentMode { get; set; }
    }
}

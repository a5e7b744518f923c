/*
 * Serializable pairing of an account number with a bank code, both held as plain strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modYesBankAccountNumber
    {
        [DataMember]
        public string AccountNumber { get; set; }

        [DataMember]
        public string BankCode { get; set; }
    }
}

using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClintBankAccountEnityty
    {
        [DataMember]
        public string BankNameAcNo { get; set; }

        [DataMember]
        public string AccountType { get; set; }

        [DataMember]
        public string BankAccountNumber { get; set; }

        [DataMember]
        public string BankCode { get; set; }

        [DataMember]
        public string BankName { get; set; }
    }
}

/*
 * Data contract for one client bank entry with five independent strings; BankcdAcNo is its own
 * member and is not built from BankCode and AccountNo here.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetClientBank
    {
        [DataMember]
        public string BankcdAcNo { get; set; }

        [DataMember]
        public string ClientBankName { get; set; }

        [DataMember]
        public string BankCode { get; set; }

        [DataMember]
        public string AccountNo { get; set; }

        [DataMember]
        public string IFSCCode { get; set; }
    }
}

/*
 * Pairs a bank name with its bank code as two serializable strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BankMasterDetailSC
    {
        [DataMember]
        public string BankName { get; set; }

        [DataMember]
        public string BankCode { get; set; }
    }
}

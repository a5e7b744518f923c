/*
 * Carries a client code with two double amounts, NBANKGUARANTEE and NFDRVALUE, both 0 until set,
 * as a data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BankGuarantee
    {
        [DataMember]
        public double NBANKGUARANTEE { get; set; }

        [DataMember]
        public double NFDRVALUE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }
    }
}

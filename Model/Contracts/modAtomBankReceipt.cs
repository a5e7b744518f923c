/*
 * Carries one receipt record: BR code, bank name, client code, account and cheque numbers, status
 * strings and a merchant id. Every member is a string, NINSTRUMENTAMOUNT included, so the amount
 * must be parsed before any arithmetic.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class modAtomBankReceipt
    {
        [DataMember]
        public string CBRCODE { get; set; }

        [DataMember]
        public string CBankName { get; set; }

        [DataMember]
        public string CClientCode { get; set; }

        [DataMember]
        public string CTxnStatus { get; set; }

        [DataMember]
        public string NINSTRUMENTAMOUNT { get; set; }

        [DataMember]
        public string cAccountnumber { get; set; }

        [DataMember]
        public string cChequeno { get; set; }

        [DataMember]
        public string icStatus { get; set; }

        [DataMember]
        public string NMerchantID { get; set; }
    }
}

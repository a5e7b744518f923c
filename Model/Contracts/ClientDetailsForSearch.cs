/*
 * Holds one client's code, name and term code together with one bank and payment-mode record as
 * plain string members of a data contract. The bank record covers account number and type, bank
 * and branch codes, IFSC, MICR, cheque name, default-bank marker, POA and product code. Nothing
 * validates these values. Any code that looks numeric keeps exactly the text it was given, and an
 * unset member arrives as null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientDetailsForSearch
    {
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string TermCode { get; set; }

        [DataMember]
        public string AccountType { get; set; }

        [DataMember]
        public string BankACNo { get; set; }

        [DataMember]
        public string BankCode { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public string CUPID { get; set; }

        [DataMember]
        public string ChequeName { get; set; }

        [DataMember]
        public string DEFAULTBANK { get; set; }

        [DataMember]
        public string IFSCCode { get; set; }

        [DataMember]
        public string MICR { get; set; }

        [DataMember]
        public string Mode { get; set; }

        [DataMember]
        public string POA { get; set; }

        [DataMember]
        public string ProductCode { get; set; }
    }
}

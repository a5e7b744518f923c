/*
 * Serializable row mixing date-range filters, account and scrip identifiers, and balance and
 * quantity columns in one flat object with no logic.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BeneficiaryDetailsSC
    {
        [DataMember]
        public string CEXCHCODE { get; set; }

        [DataMember]
        public string CTRANSUPLOADTYPE { get; set; }

        /// <summary>
        /// DSTARTTRANDATE and DENDTRANDATE are DateTime values, while DTRANSACTIONDATE below is a
        /// string, so the per-row date is neither typed nor range-checked here.
        /// </summary>
        [DataMember]
        public DateTime DENDTRANDATE { get; set; }

        [DataMember]
        public DateTime DSTARTTRANDATE { get; set; }

        [DataMember]
        public string CBENDPCODE { get; set; }

        [DataMember]
        public string CBENDPID { get; set; }

        [DataMember]
        public string CBOOKTYPE { get; set; }

        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public string CCLIENTNAME { get; set; }

        [DataMember]
        public string CDESCRIPTION { get; set; }

        [DataMember]
        public string CISINCODE { get; set; }

        [DataMember]
        public string CPERSONALDPCODE { get; set; }

        [DataMember]
        public string CPERSONALDPID { get; set; }

        [DataMember]
        public string CSCRIPCODE { get; set; }

        [DataMember]
        public string CSCRIPNAME { get; set; }

        [DataMember]
        public string DTRANSACTIONDATE { get; set; }

        /// <summary>
        /// The balance, quantity and amount members are all strings, so sums need parsing, and
        /// comparing them as strings orders them lexically, which puts "10" before "9".
        /// </summary>
        [DataMember]
        public string NBALANCE { get; set; }

        [DataMember]
        public string NBALANCEQTY { get; set; }

        [DataMember]
        public string NCRQUANTITY { get; set; }

        [DataMember]
        public string NDEPOSIT { get; set; }

        [DataMember]
        public string NDRQUANTITY { get; set; }

        [DataMember]
        public string NTRANSACTION { get; set; }

        [DataMember]
        public string NVALLAN { get; set; }

        [DataMember]
        public string NWITHDRAW { get; set; }
    }
}

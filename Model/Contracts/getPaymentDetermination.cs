/*
 * Data contract for a bank-branch row: from-branch and to-branch strings, a bank code, name and
 * branch code, a row number and a validity date.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getPaymentDetermination
    {
        [DataMember]
        public string FromBranch { get; set; }

        [DataMember]
        public int NROWNUMBER { get; set; }

        [DataMember]
        public string BankCode { get; set; }

        [DataMember]
        public string BranchCode { get; set; }

        [DataMember]
        public string ToBranch { get; set; }

        /// <summary>
        /// ValidityDate is a non-nullable DateTime, so an absent date deserializes as
        /// DateTime.MinValue rather than null.
        /// </summary>
        [DataMember]
        public DateTime ValidityDate { get; set; }

        [DataMember]
        public string BankName { get; set; }
    }
}

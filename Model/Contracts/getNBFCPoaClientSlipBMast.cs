/*
 * Data contract for a slip-book record: two account strings, a depository string, and the book
 * number, cheque range and entry count held as decimals.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getNBFCPoaClientSlipBMast
    {
        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public decimal BOOKNUMBER { get; set; }

        [DataMember]
        public string DEPOSITORY { get; set; }

        /// <summary>
        /// No check ties STARTCHEQUENO to ENDCHEQUENO, so a start above the end is kept as given.
        /// </summary>
        [DataMember]
        public decimal STARTCHEQUENO { get; set; }

        [DataMember]
        public decimal ENDCHEQUENO { get; set; }

        [DataMember]
        public decimal NENTRIESALLOWED { get; set; }
    }
}

/*
 * Data contract of slip parameters: client, depository, firm, account and year strings, plus book
 * number, cheque range, entries allowed and total pages held as long.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getNBFCpoaslipParam
    {
        [DataMember]
        public string icclientcode { get; set; }

        [DataMember]
        public string icdepository { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icuact { get; set; }

        /// <summary>
        /// These members are long, while getNBFCPoaClientSlipBMast uses decimal. An explicit
        /// decimal-to-long cast drops any fraction and throws OverflowException for values outside
        /// the long range.
        /// </summary>
        [DataMember]
        public long inbooknumber { get; set; }

        [DataMember]
        public long inendchqnumber { get; set; }

        [DataMember]
        public long inentriesallowed { get; set; }

        [DataMember]
        public string infinancialyear { get; set; }

        [DataMember]
        public long instartchqnumber { get; set; }

        [DataMember]
        public long intotalpages { get; set; }
    }
}

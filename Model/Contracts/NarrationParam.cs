/*
 * Input parameters with lowercase ic and in prefixes: a firm number, financial year, narration
 * code and four narration lines. It also carries a posting account, purpose, reason names, a
 * charge amount and a defaulter-marking value.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class NarrationParam
    {
        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public string icnarratcode { get; set; }

        /// <summary>
        /// These four strings mirror NarrationEntity's Narration1 to Narration4 under ic-prefixed
        /// names.
        /// </summary>
        [DataMember]
        public string icnarration1 { get; set; }

        [DataMember]
        public string icnarration2 { get; set; }

        [DataMember]
        public string icnarration3 { get; set; }

        [DataMember]
        public string icnarration4 { get; set; }

        [DataMember]
        public string icuact { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icpostingaccount { get; set; }

        [DataMember]
        public string icpurpose { get; set; }

        [DataMember]
        public string icreasonname { get; set; }

        [DataMember]
        public string icreasonshortname { get; set; }

        /// <summary>
        /// A double, so it reads as 0 when absent.
        /// </summary>
        [DataMember]
        public double inchargeamount { get; set; }

        /// <summary>
        /// A short, so a payload value outside -32768 to 32767 cannot be carried and fails to
        /// deserialize.
        /// </summary>
        [DataMember]
        public short indefaultermarking { get; set; }
    }
}

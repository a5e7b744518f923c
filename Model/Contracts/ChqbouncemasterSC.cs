/*
 * Carries the settings of one cheque bounce reason as serializable auto-properties: a posting
 * account, a charge, four narrations, names and codes.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ChqbouncemasterSC
    {
        [DataMember]
        public string CPOSTINGACCOUNT { get; set; }

        /// <summary>
        /// NCHARGEAMOUNT is an int, so only whole amounts fit, and an unset value reads 0.
        /// </summary>
        [DataMember]
        public int NCHARGEAMOUNT { get; set; }

        [DataMember]
        public string CNARRATION1 { get; set; }

        [DataMember]
        public string CNARRATION2 { get; set; }

        [DataMember]
        public string CNARRATION3 { get; set; }

        [DataMember]
        public string CNARRATION4 { get; set; }

        [DataMember]
        public string CREASONNAME { get; set; }

        [DataMember]
        public string CREASONSHORTNAME { get; set; }

        /// <summary>
        /// NDEFAULTERMARKING is a string, unlike the int NCHARGEAMOUNT, so any text is accepted.
        /// </summary>
        [DataMember]
        public string NDEFAULTERMARKING { get; set; }

        [DataMember]
        public string CNARRATCODE { get; set; }
    }
}

/*
 * Carries report request values entirely as strings. The dates, amounts and margin choice
 * therefore travel as text, and the receiver has to parse them.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ReportCredientials
    {
        [DataMember]
        public string AccountCode { get; set; }

        [DataMember]
        public string IncludeMargin { get; set; }

        /// <summary>
        /// Both dates are strings, so their format is whatever the sender chose.
        /// </summary>
        [DataMember]
        public string ToDate { get; set; }

        [DataMember]
        public string TransactionDate { get; set; }

        [DataMember]
        public string Credit { get; set; }

        [DataMember]
        public string Debit { get; set; }

        [DataMember]
        public string Language { get; set; }
    }
}

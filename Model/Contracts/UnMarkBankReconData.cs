/*
 * Carries one row of file and bank details as auto-properties, three bools and nine strings, with
 * nothing computed or validated.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class UnMarkBankReconData
    {
        [DataMember]
        public bool NSelect { get; set; }

        [DataMember]
        public string OPERATION { get; set; }

        [DataMember]
        public string FileImport { get; set; }

        [DataMember]
        public string CFILETYPE { get; set; }

        [DataMember]
        public string BankCode { get; set; }

        /// <summary>
        /// ErrorFlag is a string rather than a bool, so any text passes through, and it is null
        /// when the element is absent.
        /// </summary>
        [DataMember]
        public string ErrorFlag { get; set; }

        [DataMember]
        public string ExchangeCode { get; set; }

        [DataMember]
        public bool IsFileExists { get; set; }

        [DataMember]
        public string Reason { get; set; }

        /// <summary>
        /// isMutualFund starts in lower case on the wire too, and because matching is
        /// case-sensitive, IsMutualFund would not set it.
        /// </summary>
        [DataMember]
        public bool isMutualFund { get; set; }

        [DataMember]
        public string BankName { get; set; }

        [DataMember]
        public string lcmainfilename { get; set; }
    }
}

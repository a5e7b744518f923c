/*
 * Serializable request carrying an amount, cheque and client identifiers, a reference number,
 * remarks, and separate current and new status strings. Nothing here validates or links them.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ImportRequest
    {
        [DataMember]
        public double Amount { get; set; }

        [DataMember]
        public string ChequeNo { get; set; }

        [DataMember]
        public string Clientcode { get; set; }

        [DataMember]
        public string Cms { get; set; }

        [DataMember]
        public string CurrStatus { get; set; }

        [DataMember]
        public string NewStatus { get; set; }

        /// <summary>
        /// Int reference that defaults to 0 when not sent.
        /// </summary>
        [DataMember]
        public int ReferenceNo { get; set; }

        [DataMember]
        public string Remarks { get; set; }
    }
}

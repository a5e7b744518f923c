/*
 * Carries one bank reconciliation row for deletion: a select flag, status, owner code, transaction
 * type, bank name and a start and end date.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DeleteBankRecoDetSc
    {
        [DataMember]
        public string Status { get; set; }

        [DataMember]
        public bool NSelect { get; set; }

        /// <summary>
        /// Both dates default to DateTime.MinValue when unset, and no order between them is
        /// enforced here.
        /// </summary>
        [DataMember]
        public DateTime EndDate { get; set; }

        [DataMember]
        public string Oowncode { get; set; }

        [DataMember]
        public DateTime StartDate { get; set; }

        [DataMember]
        public string TransactionType { get; set; }

        [DataMember]
        public string BankName { get; set; }
    }
}

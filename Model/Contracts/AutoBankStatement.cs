using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class AutoBankStatement
    {
        [DataMember]
        public string nEntrynumber { get; set; }

        [DataMember]
        public string cVouchernumber { get; set; }

        [DataMember]
        public string isSelected { get; set; }

        [DataMember]
        public string nCreditamount { get; set; }

        [DataMember]
        public string nDebitamount { get; set; }

        [DataMember]
        public string transactionDate { get; set; }

        [DataMember]
        public string nBankreco { get; set; }

        [DataMember]
        public string rowStatus { get; set; }

        [DataMember]
        public string cChequeno { get; set; }

        [DataMember]
        public string RecordModified { get; set; }

        [DataMember]
        public string rowData { get; set; }

        [DataMember]
        public string isEnabled { get; set; }

        [DataMember]
        public string nOldBankreco { get; set; }
    }
}

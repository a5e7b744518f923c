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
        public string NSelect { get; set; }

        [DataMember]
        public string EndDate { get; set; }

        [DataMember]
        public string Oowncode { get; set; }

        [DataMember]
        public string StartDate { get; set; }

        [DataMember]
        public string TransactionType { get; set; }
    }
}

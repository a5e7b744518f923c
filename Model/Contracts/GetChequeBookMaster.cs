using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetChequeBookMaster
    {
        [DataMember]
        public string BankName { get; set; }

        [DataMember]
        public string BankCode { get; set; }

        [DataMember]
        public string NROWNUMBER { get; set; }

        [DataMember]
        public string BookNumber { get; set; }

        [DataMember]
        public string EndNum { get; set; }

        [DataMember]
        public string StartNum { get; set; }

        [DataMember]
        public string icuact { get; set; }
    }
}

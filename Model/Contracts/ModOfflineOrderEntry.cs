using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModOfflineOrderEntry
    {
        [DataMember]
        public string IgnoreFirmNumber { get; set; }

        [DataMember]
        public string TransactionDate { get; set; }

        [DataMember]
        public string Exchcode { get; set; }

        [DataMember]
        public string BookType { get; set; }

        [DataMember]
        public string FinancialDate { get; set; }

        [DataMember]
        public string Settlement { get; set; }

        [DataMember]
        public string BatchNumber { get; set; }

        [DataMember]
        public string Fluctuation { get; set; }

        [DataMember]
        public string POADate { get; set; }

        [DataMember]
        public string tradedPrice { get; set; }
    }
}

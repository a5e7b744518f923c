using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CreditDetailsParam
    {
        [DataMember]
        public string cOptionName { get; set; }

        [DataMember]
        public string dCashPayoutDate { get; set; }

        [DataMember]
        public string dFOPayoutDate { get; set; }

        [DataMember]
        public string cProductDescription { get; set; }

        [DataMember]
        public string dTransactionDate { get; set; }
    }
}

/*
 * Data contract for credit detail parameters: an option of type enmOptionNames, a product
 * description and three non-nullable dates that hold DateTime.MinValue when left unset.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class CreditDetailsParam
    {
        [DataMember]
        public enmOptionNames cOptionName { get; set; }

        [DataMember]
        public DateTime dCashPayoutDate { get; set; }

        [DataMember]
        public DateTime dFOPayoutDate { get; set; }

        [DataMember]
        public string cProductDescription { get; set; }

        [DataMember]
        public DateTime dTransactionDate { get; set; }
    }
}

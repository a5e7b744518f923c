/*
 * A two-member data contract holding an operator criteria string and a transaction date, which
 * defaults to DateTime.MinValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class NotionalPrfLossSummaryCriteria
    {
        [DataMember]
        public string OperatorCriteria { get; set; }

        [DataMember]
        public DateTime TransactionDate { get; set; }
    }
}

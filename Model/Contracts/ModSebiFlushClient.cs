/*
 * Data contract pairing a client code with a transaction date; a date that is not set is
 * DateTime.MinValue.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModSebiFlushClient
    {
        [DataMember]
        public string cClientcode { get; set; }

        [DataMember]
        public DateTime dTransactiondate { get; set; }
    }
}

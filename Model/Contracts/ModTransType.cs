/*
 * Data contract pairing a transaction code with its type text; both are strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModTransType
    {
        [DataMember]
        public string TransactionCode { get; set; }

        [DataMember]
        public string TransactionType { get; set; }
    }
}

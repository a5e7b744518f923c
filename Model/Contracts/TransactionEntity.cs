/*
 * Serializable row pairing a client code and name with a scrip code, all held as strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class TransactionEntity
    {
        [DataMember]
        public string ClientCode { get; set; }

        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string ScripCode { get; set; }
    }
}

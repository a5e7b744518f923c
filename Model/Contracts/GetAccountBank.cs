/*
 * Plain data contract pairing a bank code with its name and country, all strings serialized under
 * their property names.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetAccountBank
    {
        [DataMember]
        public string Bankcode { get; set; }

        [DataMember]
        public string BankName { get; set; }

        [DataMember]
        public string Country { get; set; }
    }
}

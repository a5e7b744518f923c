/*
 * Pairs a client name with an InternalCode string in a two-member data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientListEntity
    {
        [DataMember]
        public string ClientName { get; set; }

        [DataMember]
        public string InternalCode { get; set; }
    }
}

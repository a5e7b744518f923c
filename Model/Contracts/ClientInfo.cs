/*
 * Pairs a client code with a client name, both as upper-case-named string members.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientInfo
    {
        [DataMember]
        public string CLIENTNAME { get; set; }

        [DataMember]
        public string CLIENTCODE { get; set; }
    }
}

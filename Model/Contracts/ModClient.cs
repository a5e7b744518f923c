/*
 * Serializable data contract pairing a client's name with its code, both sent as strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModClient
    {
        [DataMember]
        public string clientName { get; set; }

        [DataMember]
        public string clientCode { get; set; }
    }
}

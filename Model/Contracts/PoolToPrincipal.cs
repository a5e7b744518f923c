/*
 * Wraps one text serial value in a serializable data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class PoolToPrincipal
    {
        [DataMember]
        public string Serial { get; set; }
    }
}

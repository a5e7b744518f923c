/*
 * Wraps one string, cstate, as a serializable data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class States
    {
        [DataMember]
        public string cstate { get; set; }
    }
}

/*
 * Wraps a single integer code that deserializes as 0 when absent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class Purposecode
    {
        [DataMember]
        public int NCODE { get; set; }
    }
}

/*
 * Pairs a client code with an integer NAUTOCLEAR value in a serializable contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DefaulterTagSC
    {
        [DataMember]
        public string CCLIENTCODE { get; set; }

        [DataMember]
        public int NAUTOCLEAR { get; set; }
    }
}

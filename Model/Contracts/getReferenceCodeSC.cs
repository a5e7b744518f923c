/*
 * Pairs a referred name with a referred code, both plain serializable strings defaulting to null.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getReferenceCodeSC
    {
        [DataMember]
        public string ReferredName { get; set; }

        [DataMember]
        public string ReferredCode { get; set; }
    }
}

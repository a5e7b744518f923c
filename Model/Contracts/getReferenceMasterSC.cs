/*
 * Search criteria of three strings (referred name, referred code and reference code), each left
 * null unless the caller sets it.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getReferenceMasterSC
    {
        [DataMember]
        public string ReferredName { get; set; }

        [DataMember]
        public string ReferredCode { get; set; }

        [DataMember]
        public string ReferenceCode { get; set; }
    }
}

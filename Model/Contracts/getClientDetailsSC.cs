/*
 * Holds a client code with CDebarredName and CPanCard text, all strings, for a single client
 * lookup.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getClientDetailsSC
    {
        [DataMember]
        public string CClientCode { get; set; }

        [DataMember]
        public string CDebarredName { get; set; }

        [DataMember]
        public string CPanCard { get; set; }
    }
}

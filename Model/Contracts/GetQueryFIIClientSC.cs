/*
 * Serializable data contract with three strings and an int, NFORMATNUMBER, which reads as 0 when
 * absent.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class GetQueryFIIClientSC
    {
        [DataMember]
        public string OOWNCODE { get; set; }

        [DataMember]
        public int NFORMATNUMBER { get; set; }

        [DataMember]
        public string FIBSACCT { get; set; }

        [DataMember]
        public string SEGMENT { get; set; }
    }
}

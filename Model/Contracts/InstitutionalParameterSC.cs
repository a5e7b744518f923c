/*
 * Small contract holding a read-only flag, a page-break setting kept as a string, and an int that
 * defaults to 0.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class InstitutionalParameterSC
    {
        [DataMember]
        public bool IsReadOnly { get; set; }

        [DataMember]
        public string InstPageBreak { get; set; }

        [DataMember]
        public int Nmarginalclient { get; set; }
    }
}

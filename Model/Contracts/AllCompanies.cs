/*
 * Wraps a single Firmnumber string for transfer as a data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class AllCompanies
    {
        [DataMember]
        public string Firmnumber { get; set; }
    }
}

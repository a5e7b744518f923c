/*
 * Wraps a single Branchcode string as a serializable data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class SubBrokBranchSC
    {
        [DataMember]
        public string Branchcode { get; set; }
    }
}

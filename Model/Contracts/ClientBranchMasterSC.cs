/*
 * Pairs a branch name with a branch code as two strings, each null when omitted.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientBranchMasterSC
    {
        [DataMember]
        public string Branchname { get; set; }

        [DataMember]
        public string Branchcode { get; set; }
    }
}

/*
 * Pairs a family code and family name with a branch code in a three-string data contract.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ClientFamilyMasterSC
    {
        [DataMember]
        public string Familyname { get; set; }

        [DataMember]
        public string Familycode { get; set; }

        [DataMember]
        public string cBranchcode { get; set; }
    }
}

/*
 * Carries one role entry made of a flag, two long indexes and a role name. The members are
 * upper-case and serialize under exactly those names.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class RoleMasterSC
    {
        [DataMember]
        public bool ROLEFLAG { get; set; }

        [DataMember]
        public long NMENUINDEX { get; set; }

        [DataMember]
        public long NROLEINDEX { get; set; }

        [DataMember]
        public string CROLENAME { get; set; }
    }
}

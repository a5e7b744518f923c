/*
 * Lists one depository-participant row: six strings shared by name with DpMasterParam, a nullable
 * NROWNUMBER that stays null until set, and a plain NSelect flag.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class DpMasterSC
    {
        [DataMember]
        public string DepositoryName { get; set; }

        [DataMember]
        public string DpCode { get; set; }

        [DataMember]
        public string Membership { get; set; }

        [DataMember]
        public string Depository { get; set; }

        [DataMember]
        public int? NROWNUMBER { get; set; }

        [DataMember]
        public string Defaulter { get; set; }

        [DataMember]
        public string Fareflect { get; set; }

        [DataMember]
        public bool NSelect { get; set; }
    }
}

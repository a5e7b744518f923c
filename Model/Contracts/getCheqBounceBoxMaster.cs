/*
 * Holds a CBOXSERIES string, NBOXFULL as text and NTOTALENTRIESALLOWED as a decimal, which keeps
 * exact values without binary rounding.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class getCheqBounceBoxMaster
    {
        [DataMember]
        public string CBOXSERIES { get; set; }

        [DataMember]
        public string NBOXFULL { get; set; }

        [DataMember]
        public decimal NTOTALENTRIESALLOWED { get; set; }
    }
}

/*
 * Holds one row in which NROWNUMBER is nullable, nAUM, nIncentive, nMFlumpsum and nNooftimes are
 * doubles, and nNoofacccounts and nnoofsip are longs that default to 0. icuact, cDesignation and
 * cRemark remain strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class EmployeeTargetMaster
    {
        [DataMember]
        public int? NROWNUMBER { get; set; }

        [DataMember]
        public string cDesignation { get; set; }

        [DataMember]
        public string cRemark { get; set; }

        [DataMember]
        public string icuact { get; set; }

        [DataMember]
        public double nAUM { get; set; }

        [DataMember]
        public double nIncentive { get; set; }

        [DataMember]
        public double nMFlumpsum { get; set; }

        [DataMember]
        public long nNoofacccounts { get; set; }

        [DataMember]
        public double nNooftimes { get; set; }

        [DataMember]
        public long nnoofsip { get; set; }
    }
}

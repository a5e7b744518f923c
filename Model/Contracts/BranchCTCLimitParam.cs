/*
 * Bundles branch limit parameters: branch, financial year and firm identifiers as strings,
 * increditupto and indebitupto as longs, the two net available margins as decimals, and an int
 * product code. Every numeric member defaults to 0 when omitted.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class BranchCTCLimitParam
    {
        [DataMember]
        public string icbranchcode { get; set; }

        [DataMember]
        public string icfinancialyear { get; set; }

        [DataMember]
        public string icfirmnumber { get; set; }

        [DataMember]
        public long increditupto { get; set; }

        [DataMember]
        public decimal incrnetavailablemargin { get; set; }

        [DataMember]
        public long indebitupto { get; set; }

        [DataMember]
        public decimal indrnetavailablemargin { get; set; }

        [DataMember]
        public int inproductcode { get; set; }
    }
}

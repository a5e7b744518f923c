/*
 * A narrower contract holding client and term codes, four figures as strings, an int product code
 * and a double user-defined net margin. Its member names differ in spelling and casing from
 * ModelMarRiskMonitor's, so the two produce different element names on the wire.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModelMarRiskMonitorExport
    {
        [DataMember]
        public int NPRODUCTCODE { get; set; }

        [DataMember]
        public string cClientcode { get; set; }

        [DataMember]
        public string cTermcode { get; set; }

        [DataMember]
        public string nCashmargin { get; set; }

        [DataMember]
        public string nCollstocks { get; set; }

        [DataMember]
        public string nLedbal { get; set; }

        [DataMember]
        public string nNetmargin { get; set; }

        [DataMember]
        public double nUserdefinedNetmargin { get; set; }
    }
}

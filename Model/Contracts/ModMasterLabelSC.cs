/*
 * Data contract with a numeric start and end pair and a date start and end pair, plus two strings;
 * nothing here checks that a start comes before its end, so callers must keep that order.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModMasterLabelSC
    {
        [DataMember]
        public int NENDTO { get; set; }

        [DataMember]
        public int NSTARTFROM { get; set; }

        [DataMember]
        public string CDATATYPE { get; set; }

        [DataMember]
        public string CLABELIDENTIFIER { get; set; }

        [DataMember]
        public DateTime DENDFROM { get; set; }

        [DataMember]
        public DateTime DSTARTFROM { get; set; }
    }
}

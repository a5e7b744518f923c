/*
 * Data contract of six string members. Dates and the segment number are held as text, so no date
 * or number parsing happens at this layer.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class ModDematCDSLTab1
    {
        [DataMember]
        public string CEXCHANGE { get; set; }

        [DataMember]
        public string DDATE1 { get; set; }

        [DataMember]
        public string DSTRING { get; set; }

        [DataMember]
        public string ENTRYDATE { get; set; }

        [DataMember]
        public string NSEGMENTNO { get; set; }

        [DataMember]
        public string ZMARGINFILE { get; set; }
    }
}

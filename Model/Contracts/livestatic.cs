/*
 * Holds two integer counters and two last-update time strings, one of each for the cash side and
 * the FO side. The times are kept as unparsed strings.
 */
using System;
using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Model
{
    [DataContract]
    public class livestatic
    {
        [DataMember]
        public int NCASHINCDEC { get; set; }

        [DataMember]
        public int NFOINCDEC { get; set; }

        [DataMember]
        public string CLASTCASHUPDATETIME { get; set; }

        [DataMember]
        public string CLASTFOUPDATETIME { get; set; }
    }
}
